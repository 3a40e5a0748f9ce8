' Stand-in for DevExpress.XtraTreeList.TreeList: a tree list control that keeps its nodes
' (unbound, or built from a data source through KeyFieldName and ParentFieldName), their values
' per column, check states, selection and focus; draws them as a list with column headers,
' indentation, expand buttons, check boxes and images; edits cells through the columns'
' repository items; and raises the node, cell, custom draw and drag events.

Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.ViewInfo

Namespace DevExpress.XtraTreeList

    ''' <summary>The selected nodes of a tree list.</summary>
    Public Class TreeListMultiSelection
        Inherits System.Collections.ObjectModel.Collection(Of TreeListNode)

        Private ReadOnly _tree As TreeList

        Friend Sub New(tree As TreeList)
            _tree = tree
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As TreeListNode)
            If item Is Nothing OrElse Contains(item) Then Return
            MyBase.InsertItem(index, item)
            _tree.OnSelectionChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _tree.OnSelectionChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            If Count = 0 Then Return
            MyBase.ClearItems()
            _tree.OnSelectionChanged()
        End Sub

        ''' <summary>Makes this node the only selected node.</summary>
        Public Sub SelectNode(node As TreeListNode)
            Items.Clear()
            If node IsNot Nothing Then Items.Add(node)
            _tree.OnSelectionChanged()
        End Sub

        Public Sub UnselectAll()
            Clear()
        End Sub

        Friend Sub RemoveSilently(node As TreeListNode)
            Items.Remove(node)
        End Sub
    End Class

    ''' <summary>A tree of rows with columns.</summary>
    <DefaultEvent("FocusedNodeChanged")>
    Public Class TreeList
        Inherits Control
        Implements ISupportInitialize

        Private Const IndentWidth As Integer = 18
        Private Const CheckSize As Integer = 14

        Friend _nextId As Integer
        Private _updateCount As Integer
        Private _initCount As Integer
        Private _sortCount As Integer
        Private _inCellValueChanged As Boolean
        Private _focusedNode As TreeListNode
        Private _focusedColumn As TreeListColumn
        Private _autoFillColumn As TreeListColumn
        Private _shown As List(Of TreeListNode)
        Private _dataSource As Object
        Private _boundList As IList
        Private _rowHeight As Integer = -1
        Private _columnPanelRowHeight As Integer = -1
        Private _toolTipController As ToolTipController
        Private _borderStyle As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Private _loaded As Boolean
        Private ReadOnly _vScroll As New VScrollBar()
        Private ReadOnly _hScroll As New HScrollBar()
        Private _hotNode As TreeListNode
        Private _selectionAnchor As TreeListNode
        Private _layoutDirty As Boolean
        Private _scrollToFocused As Boolean

        ' in-place editor
        Private _editor As Control
        Private _editNode As TreeListNode
        Private _editColumn As TreeListColumn
        Private _editItem As RepositoryItem

        ' drag
        Private _dragStart As Point
        Private _dragNode As TreeListNode

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            Columns = New TreeListColumnCollection(Me)
            Nodes = New TreeListNodes(Me, Nothing)
            Selection = New TreeListMultiSelection(Me)
            ViewInfo = New TreeListViewInfo(Appearance)
            OptionsView.Owner = Me
            OptionsBehavior.Owner = Me
            OptionsSelection.Owner = Me
            LookAndFeel = New DevExpress.LookAndFeel.UserLookAndFeel(Me)
            _vScroll.Dock = DockStyle.Right
            _vScroll.Visible = False
            _hScroll.Dock = DockStyle.Bottom
            _hScroll.Visible = False
            Controls.Add(_vScroll)
            Controls.Add(_hScroll)
            AddHandler _vScroll.ValueChanged, Sub(s, e)
                                                  CloseEditor()
                                                  Invalidate()
                                              End Sub
            AddHandler _hScroll.ValueChanged, Sub(s, e)
                                                  CloseEditor()
                                                  Invalidate()
                                              End Sub
            For Each a As AppearanceObject In New AppearanceObject() {Appearance.Row, Appearance.FocusedRow, Appearance.FocusedCell, Appearance.SelectedRow, Appearance.HorzLine, Appearance.VertLine}
                AddHandler a.Changed, Sub(s, e) Invalidate()
            Next
        End Sub

        ' ================= properties ======================================================

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Columns As TreeListColumnCollection
        Public ReadOnly Property Nodes As TreeListNodes
        Public ReadOnly Property Selection As TreeListMultiSelection
        Public ReadOnly Property ViewInfo As TreeListViewInfo
        Public ReadOnly Property Appearance As New TreeListAppearanceCollection()
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection()
        Public ReadOnly Property OptionsView As New TreeListOptionsView()
        Public ReadOnly Property OptionsBehavior As New TreeListOptionsBehavior()
        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection()
        ''' <summary>
        ''' OptionsClipboard, OptionsCustomization, OptionsFilter, OptionsFind, OptionsLayout and
        ''' OptionsMenu are stored but never read in this stub. So no clipboard copy, find panel,
        ''' filter UI or default menus appear, and header edges cannot be dragged to move or resize
        ''' columns. DevExpress offers all of these when its options allow them.
        ''' </summary>
        Public ReadOnly Property OptionsClipboard As New TreeListOptionsClipboard()
        Public ReadOnly Property OptionsCustomization As New TreeListOptionsCustomization()
        Public ReadOnly Property OptionsDragAndDrop As New TreeListOptionsDragAndDrop()
        Public ReadOnly Property OptionsFilter As New TreeListOptionsFilter()
        Public ReadOnly Property OptionsFind As New TreeListOptionsFind()
        Public ReadOnly Property OptionsLayout As New TreeListOptionsLayout()
        Public ReadOnly Property OptionsMenu As New TreeListOptionsMenu()

        ''' <summary>The bar manager whose look the tree's menus follow.</summary>
        Public Property MenuManager As Object
        Public Property CustomizationFormBounds As Rectangle
        Public Property HorzScrollStep As Integer = 3
        ''' <summary>
        ''' ViewStyle and ShowButtonMode are stored but never read here. The tree always draws as a
        ''' list with column headers, and cells never show editor buttons. In DevExpress, ViewStyle
        ''' can give a plain tree view look, and ShowButtonMode decides when cell editor buttons
        ''' appear.
        ''' </summary>
        Public Property ViewStyle As TreeListViewStyle = TreeListViewStyle.Default
        Public Property ShowButtonMode As ShowButtonModeEnum = ShowButtonModeEnum.Default

        ''' <summary>The images drawn before a node's cells, picked by the node's ImageIndex (an ImageCollection or ImageList).</summary>
        Public Property SelectImageList As Object
        ''' <summary>The images picked by the node's StateImageIndex.</summary>
        Public Property StateImageList As Object

        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As DevExpress.XtraEditors.Controls.BorderStyles)
                _borderStyle = value
                Invalidate()
            End Set
        End Property

        Public Property ToolTipController As ToolTipController
            Get
                Return _toolTipController
            End Get
            Set(value As ToolTipController)
                If _toolTipController IsNot Nothing Then _toolTipController.RemoveClientControl(Me)
                _toolTipController = value
                If value IsNot Nothing Then value.AddClientControl(Me)
            End Set
        End Property

        ''' <summary>Row height in pixels; -1 or 0 picks it from the font.</summary>
        Public Property RowHeight As Integer
            Get
                Return _rowHeight
            End Get
            Set(value As Integer)
                _rowHeight = value
                OnColumnsChanged()
            End Set
        End Property

        Public Property ColumnPanelRowHeight As Integer
            Get
                Return _columnPanelRowHeight
            End Get
            Set(value As Integer)
                _columnPanelRowHeight = value
                OnColumnsChanged()
            End Set
        End Property

        ''' <summary>The column that takes up the width left over by the others.</summary>
        Public Property AutoFillColumn As TreeListColumn
            Get
                Return _autoFillColumn
            End Get
            Set(value As TreeListColumn)
                _autoFillColumn = value
                OnColumnsChanged()
            End Set
        End Property

        Public Property FocusedColumn As TreeListColumn
            Get
                Return _focusedColumn
            End Get
            Set(value As TreeListColumn)
                If _focusedColumn Is value Then Return
                CloseEditor()
                _focusedColumn = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The focused node; setting it raises BeforeFocusNode and FocusedNodeChanged.</summary>
        Public Property FocusedNode As TreeListNode
            Get
                Return _focusedNode
            End Get
            Set(value As TreeListNode)
                SetFocusedNode(value, False)
            End Set
        End Property

        ''' <summary>The editor of the cell being edited, or Nothing.</summary>
        Public ReadOnly Property ActiveEditor As Control
            Get
                Return _editor
            End Get
        End Property

        ''' <summary>The index, among the rows that show, of the top row.</summary>
        Public Property TopVisibleNodeIndex As Integer
            Get
                EnsureLayout()
                Return If(_vScroll.Visible, _vScroll.Value, 0)
            End Get
            Set(value As Integer)
                UpdateScrollBars()
                If Not _vScroll.Visible Then Return
                Dim maxTop As Integer = Math.Max(0, _vScroll.Maximum - _vScroll.LargeChange + 1)
                _vScroll.Value = Math.Max(0, Math.Min(value, maxTop))
            End Set
        End Property

        ' ---- data binding ------------------------------------------------------------------

        Public Property KeyFieldName As String = "ID"
        Public Property ParentFieldName As String = "ParentID"
        ''' <summary>The parent value that marks a top-level row.</summary>
        Public Property RootValue As Object = 0

        ''' <summary>A list of rows (an IList or IListSource); the nodes are built from it.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                Dim oldBinding As IBindingList = TryCast(_boundList, IBindingList)
                If oldBinding IsNot Nothing Then RemoveHandler oldBinding.ListChanged, AddressOf OnListChanged
                _dataSource = value
                _boundList = Nothing
                If TypeOf value Is IListSource Then
                    _boundList = DirectCast(value, IListSource).GetList()
                ElseIf TypeOf value Is IList Then
                    _boundList = DirectCast(value, IList)
                End If
                Dim nb As IBindingList = TryCast(_boundList, IBindingList)
                If nb IsNot Nothing Then AddHandler nb.ListChanged, AddressOf OnListChanged
                If _boundList IsNot Nothing AndAlso Columns.Count = 0 Then PopulateColumns()
                RefreshDataSource()
            End Set
        End Property

        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                Invalidate()
            Else
                RefreshDataSource()
            End If
        End Sub

        ''' <summary>Makes a visible column for each field of the bound rows except the key and parent fields.</summary>
        Private Sub PopulateColumns()
            Dim props As PropertyDescriptorCollection = ListBindingHelper.GetListItemProperties(_boundList)
            For Each pd As PropertyDescriptor In props
                If Not OptionsBehavior.PopulateServiceColumns AndAlso (pd.Name = KeyFieldName OrElse pd.Name = ParentFieldName) Then Continue For
                Dim c As New TreeListColumn() With {.FieldName = pd.Name, .Caption = If(String.IsNullOrEmpty(pd.DisplayName), pd.Name, pd.DisplayName), .Name = "col" & pd.Name}
                Columns.Add(c)
                c.Visible = pd.IsBrowsable
            Next
        End Sub

        Friend Shared Function FindProperty(record As Object, field As String) As PropertyDescriptor
            If record Is Nothing OrElse String.IsNullOrEmpty(field) Then Return Nothing
            Return TypeDescriptor.GetProperties(record).Find(field, True)
        End Function

        Private Shared Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse a Is DBNull.Value Then Return b Is Nothing OrElse b Is DBNull.Value
            If b Is Nothing OrElse b Is DBNull.Value Then Return False
            If a.Equals(b) Then Return True
            If IsNumeric(a) AndAlso IsNumeric(b) AndAlso Not TypeOf a Is String AndAlso Not TypeOf b Is String Then
                Return CDec(a) = CDec(b)
            End If
            Return String.Equals(a.ToString(), b.ToString())
        End Function

        ''' <summary>Builds the nodes again from the data source, keeping expanded rows and the focused row.</summary>
        Public Sub RefreshDataSource()
            If _boundList Is Nothing Then Return
            CloseEditor()
            Dim expandedKeys As New List(Of Object)()
            For Each n As TreeListNode In GetNodeList()
                If n.Expanded Then expandedKeys.Add(KeyOf(n))
            Next
            Dim focusedKey As Object = If(_focusedNode IsNot Nothing, KeyOf(_focusedNode), Nothing)
            Dim hadFocus As Boolean = _focusedNode IsNot Nothing

            _updateCount += 1
            Try
                Selection.Clear()
                Nodes.Clear()
                _nextId = 0
                Dim made As New List(Of TreeListNode)()
                Dim byKey As New Dictionary(Of String, TreeListNode)()
                For Each rec As Object In _boundList
                    Dim n As New TreeListNode(Me, _nextId)
                    _nextId += 1
                    n.DataRecord = rec
                    made.Add(n)
                    Dim k As Object = FieldOf(rec, KeyFieldName)
                    If k IsNot Nothing AndAlso Not byKey.ContainsKey(k.ToString()) Then byKey.Add(k.ToString(), n)
                Next
                For Each n As TreeListNode In made
                    Dim parentKey As Object = FieldOf(n.DataRecord, ParentFieldName)
                    Dim parent As TreeListNode = Nothing
                    If parentKey IsNot Nothing AndAlso Not SameValue(parentKey, RootValue) Then
                        byKey.TryGetValue(parentKey.ToString(), parent)
                        If parent Is n Then parent = Nothing
                    End If
                    If parent Is Nothing Then
                        Nodes.Add(n)
                    Else
                        parent.Nodes.Add(n)
                    End If
                Next
                For Each n As TreeListNode In made
                    Dim k As Object = KeyOf(n)
                    If expandedKeys.Any(Function(x) SameValue(x, k)) Then n.SetExpandedRaw(True)
                Next
            Finally
                _updateCount -= 1
            End Try
            ApplySort()
            _shown = Nothing
            Dim newFocus As TreeListNode = Nothing
            If focusedKey IsNot Nothing Then newFocus = FindNodeByKeyID(focusedKey)
            If newFocus Is Nothing AndAlso Not hadFocus Then newFocus = Nodes.FirstNode
            _focusedNode = Nothing
            SetFocusedNode(If(newFocus, Nodes.FirstNode), True)
            OnStructureChanged()
        End Sub

        Private Function FieldOf(rec As Object, field As String) As Object
            Dim pd As PropertyDescriptor = FindProperty(rec, field)
            If pd Is Nothing Then Return Nothing
            Return pd.GetValue(rec)
        End Function

        Private Function KeyOf(n As TreeListNode) As Object
            If n.DataRecord IsNot Nothing Then Return FieldOf(n.DataRecord, KeyFieldName)
            Return n.Id
        End Function

        ''' <summary>The data source row of a node, or Nothing for an unbound node.</summary>
        Public Function GetDataRecordByNode(node As TreeListNode) As Object
            If node Is Nothing Then Return Nothing
            Return node.DataRecord
        End Function

        ''' <summary>The node whose key field (KeyFieldName) has this value.</summary>
        Public Function FindNodeByKeyID(keyID As Object) As TreeListNode
            For Each n As TreeListNode In GetNodeList()
                If SameValue(KeyOf(n), keyID) Then Return n
            Next
            Return Nothing
        End Function

        Public Function FindNodeByID(nodeID As Integer) As TreeListNode
            For Each n As TreeListNode In GetNodeList()
                If n.Id = nodeID Then Return n
            Next
            Return Nothing
        End Function

        ''' <summary>The first node whose cell in the column with this field name holds the value.</summary>
        Public Function FindNodeByFieldValue(fieldName As String, cellValue As Object) As TreeListNode
            Dim col As TreeListColumn = Columns.ColumnByFieldName(fieldName)
            For Each n As TreeListNode In GetNodeList()
                Dim v As Object = If(col IsNot Nothing, n.GetValue(col), n.GetValue(fieldName))
                If SameValue(v, cellValue) Then Return n
            Next
            Return Nothing
        End Function

        ' ================= node handling ====================================================

        ''' <summary>
        ''' Adds a node with these cell values (an array, one per column) under a parent: a node, the Id
        ''' of a node, or -1 or Nothing for the top level.
        ''' </summary>
        Public Function AppendNode(nodeData As Object, parentNode As Object) As TreeListNode
            Dim parent As TreeListNode = TryCast(parentNode, TreeListNode)
            If parent Is Nothing AndAlso parentNode IsNot Nothing AndAlso Not TypeOf parentNode Is TreeListNode Then
                Dim id As Integer = CInt(parentNode)
                If id >= 0 Then parent = FindNodeByID(id)
            End If
            Dim n As New TreeListNode(Me, _nextId)
            _nextId += 1
            n.SetValues(nodeData)
            If parent Is Nothing Then
                Nodes.Add(n)
            Else
                parent.Nodes.Add(n)
            End If
            Return n
        End Function

        Public Function AppendNode(nodeData As Object, parentNode As Object, tag As Object) As TreeListNode
            Dim n As TreeListNode = AppendNode(nodeData, parentNode)
            n.Tag = tag
            Return n
        End Function

        Public Sub ClearNodes()
            CloseEditor()
            Nodes.Clear()
            _nextId = 0
        End Sub

        ''' <summary>Every node of the tree, parents before their children.</summary>
        Public Function GetNodeList() As List(Of TreeListNode)
            Dim list As New List(Of TreeListNode)()
            AddNodes(Nodes, list)
            Return list
        End Function

        Private Shared Sub AddNodes(c As TreeListNodes, list As List(Of TreeListNode))
            For Each n As TreeListNode In c
                list.Add(n)
                If n.HasChildren Then AddNodes(n.Nodes, list)
            Next
        End Sub

        Public Function GetAllCheckedNodes() As List(Of TreeListNode)
            Return GetNodeList().Where(Function(n) n.Checked).ToList()
        End Function

        ''' <summary>The node's position among its siblings.</summary>
        Public Function GetNodeIndex(node As TreeListNode) As Integer
            If node Is Nothing OrElse node.Owner Is Nothing Then Return -1
            Return node.Owner.IndexOf(node)
        End Function

        ''' <summary>Moves a node to another position among its siblings.</summary>
        Public Sub SetNodeIndex(node As TreeListNode, index As Integer)
            If node Is Nothing OrElse node.Owner Is Nothing Then Return
            node.Owner.MoveTo(node, index)
            OnStructureChanged()
        End Sub

        ''' <summary>Moves a node (with its children) under another node, or to the top level.</summary>
        Public Function MoveNode(sourceNode As TreeListNode, destinationNode As TreeListNode) As Boolean
            Return MoveNode(sourceNode, destinationNode, True)
        End Function

        Public Function MoveNode(sourceNode As TreeListNode, destinationNode As TreeListNode, modifySource As Boolean) As Boolean
            Return MoveNode(sourceNode, destinationNode, modifySource, -1)
        End Function

        ''' <summary>Moves a node under another node at a position (-1 for the end).</summary>
        Public Function MoveNode(sourceNode As TreeListNode, destinationNode As TreeListNode, modifySource As Boolean, index As Integer) As Boolean
            If sourceNode Is Nothing Then Return False
            Dim p As TreeListNode = destinationNode
            While p IsNot Nothing
                If p Is sourceNode Then Return False
                p = p.ParentNode
            End While
            Dim target As TreeListNodes = If(destinationNode Is Nothing, Nodes, destinationNode.Nodes)
            _updateCount += 1
            Try
                If sourceNode.Owner IsNot target Then
                    sourceNode.Owner?.Remove(sourceNode)
                    target.Add(sourceNode)
                End If
                If index >= 0 Then target.MoveTo(sourceNode, index)
            Finally
                _updateCount -= 1
            End Try
            OnStructureChanged()
            Return True
        End Function

        ''' <summary>Sorts the children of a node (or the top level when node is Nothing) by a column.</summary>
        Public Sub Sort(node As TreeListNode, column As TreeListColumn, order As SortOrder, recursive As Boolean)
            SortNodes(If(node Is Nothing, Nodes, node.Nodes), column, order, recursive)
            OnStructureChanged()
        End Sub

        Private Sub SortNodes(c As TreeListNodes, column As TreeListColumn, order As SortOrder, recursive As Boolean)
            If column Is Nothing OrElse order = SortOrder.None Then Return
            Dim list As List(Of TreeListNode) = c.ToList()
            ' a stable insertion sort keeps equal nodes in their order
            For i As Integer = 1 To list.Count - 1
                Dim cur As TreeListNode = list(i)
                Dim j As Integer = i - 1
                While j >= 0 AndAlso CompareNodes(list(j), cur, column, order) > 0
                    list(j + 1) = list(j)
                    j -= 1
                End While
                list(j + 1) = cur
            Next
            c.Reorder(list)
            If recursive Then
                For Each n As TreeListNode In list
                    If n.HasChildren Then SortNodes(n.Nodes, column, order, True)
                Next
            End If
        End Sub

        Private Function CompareNodes(a As TreeListNode, b As TreeListNode, column As TreeListColumn, order As SortOrder) As Integer
            Dim va As Object, vb As Object
            If column.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText Then
                va = a.GetDisplayText(column) : vb = b.GetDisplayText(column)
            Else
                va = a.GetValue(column) : vb = b.GetValue(column)
            End If
            Dim r As Integer = CompareValues(va, vb)
            If column.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom Then
                Dim e As New CustomColumnSortEventArgs(a, b, va, vb, column, order, r)
                RaiseEvent CustomColumnSort(Me, e)
                r = e.Result
            End If
            Return If(order = SortOrder.Descending, -r, r)
        End Function

        Private Shared Function CompareValues(a As Object, b As Object) As Integer
            If a Is Nothing OrElse a Is DBNull.Value Then Return If(b Is Nothing OrElse b Is DBNull.Value, 0, -1)
            If b Is Nothing OrElse b Is DBNull.Value Then Return 1
            If IsNumeric(a) AndAlso IsNumeric(b) AndAlso Not TypeOf a Is String AndAlso Not TypeOf b Is String Then Return CDec(a).CompareTo(CDec(b))
            If TypeOf a Is IComparable AndAlso a.GetType() Is b.GetType() Then Return DirectCast(a, IComparable).CompareTo(b)
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
        End Function

        ''' <summary>
        ''' Giving one column a sort order clears it on every other column, so this stub sorts by
        ''' one column at a time. DevExpress TreeList can sort by several columns at once, ordered
        ''' by their SortIndex.
        ''' </summary>
        Friend Sub OnColumnSortChanged(column As TreeListColumn)
            If column.SortOrder <> SortOrder.None Then
                For Each c As TreeListColumn In Columns
                    If c IsNot column AndAlso c.SortOrder <> SortOrder.None Then c.SortOrder = SortOrder.None
                Next
            End If
            ApplySort()
            OnStructureChanged()
        End Sub

        ''' <summary>Sorts the whole tree by the column that has a SortOrder, if any.</summary>
        Private Sub ApplySort()
            If _sortCount > 0 OrElse _initCount > 0 Then Return
            For Each c As TreeListColumn In Columns
                If c.SortOrder <> SortOrder.None Then
                    SortNodes(Nodes, c, c.SortOrder, True)
                    Exit For
                End If
            Next
        End Sub

        Public Sub BeginSort()
            _sortCount += 1
        End Sub

        Public Sub EndSort()
            If _sortCount > 0 Then _sortCount -= 1
            If _sortCount = 0 Then
                ApplySort()
                OnStructureChanged()
            End If
        End Sub

        Public Sub ExpandAll()
            _updateCount += 1
            For Each n As TreeListNode In GetNodeList()
                If n.HasChildren Then SetNodeExpanded(n, True)
            Next
            _updateCount -= 1
            OnStructureChanged()
        End Sub

        Public Sub CollapseAll()
            _updateCount += 1
            For Each n As TreeListNode In GetNodeList()
                If n.HasChildren Then SetNodeExpanded(n, False)
            Next
            _updateCount -= 1
            OnStructureChanged()
        End Sub

        Friend Sub SetNodeExpanded(node As TreeListNode, value As Boolean)
            If node.Expanded = value Then Return
            node.SetExpandedRaw(value)
            If Not value AndAlso _focusedNode IsNot Nothing AndAlso IsAncestor(node, _focusedNode) Then SetFocusedNode(node, False)
            OnStructureChanged()
            If value Then
                RaiseEvent AfterExpand(Me, New NodeEventArgs(node))
            Else
                RaiseEvent AfterCollapse(Me, New NodeEventArgs(node))
            End If
        End Sub

        Private Shared Function IsAncestor(a As TreeListNode, n As TreeListNode) As Boolean
            Dim p As TreeListNode = n.ParentNode
            While p IsNot Nothing
                If p Is a Then Return True
                p = p.ParentNode
            End While
            Return False
        End Function

        Public Sub SelectAll()
            Selection.Clear()
            For Each n As TreeListNode In ShownNodes()
                Selection.Add(n)
            Next
        End Sub

        Public Sub ClearSelection()
            Selection.Clear()
        End Sub

        ''' <summary>The node at this index among the rows that show (expanded and visible).</summary>
        Public Function GetNodeByVisibleIndex(rowVisibleIndex As Integer) As TreeListNode
            Dim s As List(Of TreeListNode) = ShownNodes()
            If rowVisibleIndex < 0 OrElse rowVisibleIndex >= s.Count Then Return Nothing
            Return s(rowVisibleIndex)
        End Function

        Public Function GetVisibleIndexByNode(node As TreeListNode) As Integer
            Return ShownNodes().IndexOf(node)
        End Function

        Public Function GetRowCellDisplayText(node As TreeListNode, column As TreeListColumn) As String
            If node Is Nothing Then Return ""
            Return node.GetDisplayText(column)
        End Function

        ''' <summary>Clears the error marks of the cells (this tree list shows none).</summary>
        Public Sub ClearColumnErrors()
            Invalidate()
        End Sub

        Public Sub BestFitColumns()
            Using g As Graphics = CreateGraphics()
                For Each c As TreeListColumn In Columns.VisibleColumns()
                    BestFitColumn(c, g)
                Next
            End Using
        End Sub

        Friend Sub BestFitColumn(c As TreeListColumn, g As Graphics)
            Dim w As Integer = TextRenderer.MeasureText(g, c.GetCaption(), HeaderFont(c)).Width + 12
            Dim first As Boolean = Columns.VisibleColumns().IndexOf(c) = 0
            For Each n As TreeListNode In ShownNodes()
                Dim tw As Integer = TextRenderer.MeasureText(g, n.GetDisplayText(c), CellFont(c)).Width + 10
                If first Then tw += TreeAreaWidth(n)
                w = Math.Max(w, tw)
            Next
            c.Width = w
        End Sub

        ' ================= notices from nodes and columns ===================================

        Friend Sub OnNodeAdded(node As TreeListNode)
            _shown = Nothing
            If _updateCount = 0 AndAlso _initCount = 0 Then
                RaiseEvent NodeChanged(Me, New NodeChangedEventArgs(node, NodeChangeTypeEnum.Add))
            End If
            OnStructureChanged()
        End Sub

        Friend Sub OnNodeRemoved(node As TreeListNode)
            _shown = Nothing
            Dim gone As New List(Of TreeListNode) From {node}
            If node.HasChildren Then AddNodes(node.Nodes, gone)
            If _editNode IsNot Nothing AndAlso gone.Contains(_editNode) Then CancelEditor()
            For Each n As TreeListNode In gone
                If Selection.Contains(n) Then Selection.Remove(n)
            Next
            If _focusedNode IsNot Nothing AndAlso gone.Contains(_focusedNode) Then
                Dim nf As TreeListNode = node.ParentNode
                If nf Is Nothing AndAlso Nodes.Count > 0 Then nf = Nodes(0)
                SetFocusedNode(nf, True)
            End If
            If _updateCount = 0 Then RaiseEvent NodeChanged(Me, New NodeChangedEventArgs(node, NodeChangeTypeEnum.Remove))
            OnStructureChanged()
        End Sub

        Friend Sub OnNodeChanged(node As TreeListNode, kind As NodeChangeTypeEnum)
            If _updateCount = 0 AndAlso _initCount = 0 Then RaiseEvent NodeChanged(Me, New NodeChangedEventArgs(node, kind))
            Invalidate()
        End Sub

        ''' <summary>
        ''' Redraws after a cell's value is set and, as the library does for a value set in code,
        ''' raises CellValueChanged, except from that event's own handler or inside
        ''' BeginUnboundLoad (BeginUpdate) or initialisation.
        ''' </summary>
        Friend Sub OnNodeValueSet(node As TreeListNode, column As TreeListColumn, value As Object)
            Invalidate()
            If column Is Nothing OrElse _inCellValueChanged OrElse _updateCount > 0 OrElse _initCount > 0 Then Return
            _inCellValueChanged = True
            Try
                RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(node, column, value))
            Finally
                _inCellValueChanged = False
            End Try
        End Sub

        Friend Sub OnStructureChanged()
            _shown = Nothing
            _layoutDirty = True
            If _updateCount > 0 Then Return
            Invalidate()
        End Sub

        Friend Sub OnColumnsChanged()
            _layoutDirty = True
            If _updateCount > 0 Then Return
            Invalidate()
        End Sub

        ''' <summary>Brings the scroll bars up to date after nodes or columns changed (done once, when next needed).</summary>
        Private Sub EnsureLayout()
            If Not _layoutDirty OrElse _updateCount > 0 Then Return
            _layoutDirty = False
            UpdateScrollBars()
        End Sub

        Friend Sub OnColumnInserted(index As Integer)
            If index < Columns.Count - 1 Then
                For Each n As TreeListNode In Nodes
                    n.ShiftValues(index, True)
                Next
            End If
        End Sub

        Friend Sub OnColumnRemoved(index As Integer)
            CancelEditor()
            For Each n As TreeListNode In Nodes
                n.ShiftValues(index, False)
            Next
            If _focusedColumn IsNot Nothing AndAlso Not Columns.Contains(_focusedColumn) Then _focusedColumn = Nothing
            If _autoFillColumn IsNot Nothing AndAlso Not Columns.Contains(_autoFillColumn) Then _autoFillColumn = Nothing
        End Sub

        Friend Sub OnSelectionChanged()
            Invalidate()
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub SetFocusedNode(value As TreeListNode, silent As Boolean)
            If value Is _focusedNode Then Return
            If Not silent Then
                Dim b As New BeforeFocusNodeEventArgs(_focusedNode, value)
                RaiseEvent BeforeFocusNode(Me, b)
                If Not b.CanFocus Then Return
            End If
            CloseEditor()
            Dim old As TreeListNode = _focusedNode
            _focusedNode = value
            If value IsNot Nothing Then
                ' the parents of a focused node open so that it shows
                Dim p As TreeListNode = value.ParentNode
                While p IsNot Nothing
                    If Not p.Expanded Then p.SetExpandedRaw(True) : _shown = Nothing
                    p = p.ParentNode
                End While
                If Not OptionsSelection.MultiSelect Then
                    Selection.SelectNode(value)
                ElseIf Selection.Count = 0 Then
                    Selection.Add(value)
                End If
            ElseIf Not OptionsSelection.MultiSelect Then
                Selection.Clear()
            End If
            OnStructureChanged()
            MakeVisible(value)
            RaiseEvent FocusedNodeChanged(Me, New FocusedNodeChangedEventArgs(old, value))
        End Sub

        Private Sub MakeVisible(node As TreeListNode)
            If node Is Nothing Then Return
            If Not IsHandleCreated Then
                _scrollToFocused = True
                Return
            End If
            EnsureLayout()
            Dim i As Integer = GetVisibleIndexByNode(node)
            If i < 0 OrElse Not _vScroll.Visible Then Return
            Dim rows As Integer = VisibleRowCount()
            If i < _vScroll.Value Then
                TopVisibleNodeIndex = i
            ElseIf i >= _vScroll.Value + rows Then
                TopVisibleNodeIndex = i - rows + 1
            End If
        End Sub

        ' ================= update, init =====================================================

        Public Sub BeginUpdate()
            _updateCount += 1
        End Sub

        ''' <summary>Ends a batch of changes; nodes are sorted again by the sorted column, if any.</summary>
        Public Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            If _updateCount = 0 Then
                ApplySort()
                OnStructureChanged()
            End If
        End Sub

        Public Sub BeginUnboundLoad()
            BeginUpdate()
        End Sub

        Public Sub EndUnboundLoad()
            EndUpdate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _initCount > 0 Then _initCount -= 1
            If _initCount = 0 Then
                ApplySort()
                OnStructureChanged()
            End If
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            UpdateScrollBars()
            If Not _loaded Then
                _loaded = True
                RaiseEvent Load(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollBars()
            RaiseEvent LayoutUpdated(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            OnColumnsChanged()
        End Sub

        ' ================= layout ===========================================================

        Friend Function ShownNodes() As List(Of TreeListNode)
            If _shown Is Nothing Then
                _shown = New List(Of TreeListNode)()
                AddShown(Nodes, _shown)
            End If
            Return _shown
        End Function

        Private Shared Sub AddShown(c As TreeListNodes, list As List(Of TreeListNode))
            For Each n As TreeListNode In c
                If Not n.Visible Then Continue For
                list.Add(n)
                If n.Expanded AndAlso n.HasChildren Then AddShown(n.Nodes, list)
            Next
        End Sub

        Private Function RowFont() As Font
            Dim a As AppearanceObject = Appearance.Row
            If a.Options.UseFont AndAlso a.Font IsNot Nothing Then Return a.Font
            Return Font
        End Function

        Private Function CellFont(c As TreeListColumn) As Font
            If c IsNot Nothing AndAlso c.AppearanceCell.Options.UseFont AndAlso c.AppearanceCell.Font IsNot Nothing Then Return c.AppearanceCell.Font
            Return RowFont()
        End Function

        Private Function HeaderFont(c As TreeListColumn) As Font
            If c IsNot Nothing AndAlso c.AppearanceHeader.Options.UseFont AndAlso c.AppearanceHeader.Font IsNot Nothing Then Return c.AppearanceHeader.Font
            Return Font
        End Function

        Private Function RowHeightPx() As Integer
            If _rowHeight > 0 Then Return _rowHeight
            Dim h As Integer = RowFont().Height + 6
            Dim imgH As Integer = Math.Max(ImageSizeOf(SelectImageList).Height, ImageSizeOf(StateImageList).Height)
            Return Math.Max(Math.Max(h, imgH + 2), 18)
        End Function

        Private Function HeaderHeight() As Integer
            If Not OptionsView.ShowColumns Then Return 0
            If _columnPanelRowHeight > 0 Then Return _columnPanelRowHeight
            Return Font.Height + 8
        End Function

        Private Function IndicatorWidth() As Integer
            Return If(OptionsView.ShowIndicator, 14, 0)
        End Function

        Private Function DataArea() As Rectangle
            Dim r As Rectangle = ClientRectangle
            If _borderStyle <> DevExpress.XtraEditors.Controls.BorderStyles.NoBorder Then r.Inflate(-1, -1)
            If _vScroll.Visible Then r.Width -= _vScroll.Width
            If _hScroll.Visible Then r.Height -= _hScroll.Height
            Return r
        End Function

        Private Function VisibleRowCount() As Integer
            Dim h As Integer = DataArea().Height - HeaderHeight()
            Return Math.Max(1, h \ RowHeightPx())
        End Function

        ''' <summary>The screen width of each visible column, after AutoWidth or AutoFillColumn.</summary>
        Private Function ColumnWidths() As List(Of KeyValuePair(Of TreeListColumn, Integer))
            Dim vis As List(Of TreeListColumn) = Columns.VisibleColumns()
            Dim result As New List(Of KeyValuePair(Of TreeListColumn, Integer))()
            Dim avail As Integer = DataArea().Width - IndicatorWidth()
            Dim total As Integer = vis.Sum(Function(c) c.Width)
            If _autoFillColumn IsNot Nothing AndAlso vis.Contains(_autoFillColumn) Then
                Dim rest As Integer = avail - (total - _autoFillColumn.Width)
                For Each c As TreeListColumn In vis
                    result.Add(New KeyValuePair(Of TreeListColumn, Integer)(c, If(c Is _autoFillColumn, Math.Max(c.MinWidth, rest), c.Width)))
                Next
            ElseIf OptionsView.AutoWidth AndAlso total > 0 AndAlso avail > 0 Then
                Dim fixedW As Integer = vis.Where(Function(c) c.OptionsColumn.FixedWidth).Sum(Function(c) c.Width)
                Dim scalable As Integer = total - fixedW
                Dim room As Integer = Math.Max(0, avail - fixedW)
                Dim used As Integer = 0
                Dim lastScalable As TreeListColumn = vis.LastOrDefault(Function(c) Not c.OptionsColumn.FixedWidth)
                For Each c As TreeListColumn In vis
                    Dim w As Integer
                    If c.OptionsColumn.FixedWidth OrElse scalable = 0 Then
                        w = c.Width
                    ElseIf c Is lastScalable Then
                        w = Math.Max(1, room - used)
                    Else
                        w = Math.Max(1, CInt(CLng(c.Width) * room \ scalable))
                        used += w
                    End If
                    result.Add(New KeyValuePair(Of TreeListColumn, Integer)(c, w))
                Next
            Else
                For Each c As TreeListColumn In vis
                    result.Add(New KeyValuePair(Of TreeListColumn, Integer)(c, c.Width))
                Next
            End If
            Return result
        End Function

        Friend Function GetColumnDrawWidth(c As TreeListColumn) As Integer
            For Each kv As KeyValuePair(Of TreeListColumn, Integer) In ColumnWidths()
                If kv.Key Is c Then Return kv.Value
            Next
            Return 0
        End Function

        Private Sub UpdateScrollBars()
            If _updateCount > 0 Then Return
            Dim rowsNeeded As Integer = ShownNodes().Count
            Dim totalW As Integer = Columns.VisibleColumns().Sum(Function(c) c.Width) + IndicatorWidth()
            Dim needH As Boolean = Not OptionsView.AutoWidth AndAlso _autoFillColumn Is Nothing AndAlso totalW > ClientSize.Width - If(_vScroll.Visible, _vScroll.Width, 0)
            If _hScroll.Visible <> needH Then _hScroll.Visible = needH
            Dim rows As Integer = VisibleRowCount()
            Dim needV As Boolean = rowsNeeded > rows
            If _vScroll.Visible <> needV Then
                _vScroll.Visible = needV
                rows = VisibleRowCount()
            End If
            If needV Then
                _vScroll.Minimum = 0
                _vScroll.LargeChange = Math.Max(1, rows)
                _vScroll.SmallChange = 1
                _vScroll.Maximum = Math.Max(0, rowsNeeded - 1)
                Dim maxTop As Integer = Math.Max(0, rowsNeeded - rows)
                If _vScroll.Value > maxTop Then _vScroll.Value = maxTop
            ElseIf _vScroll.Value <> 0 Then
                _vScroll.Value = 0
            End If
            If needH Then
                Dim viewW As Integer = DataArea().Width
                _hScroll.Minimum = 0
                _hScroll.LargeChange = Math.Max(1, viewW)
                _hScroll.SmallChange = Math.Max(1, HorzScrollStep * 5)
                _hScroll.Maximum = Math.Max(0, totalW - 1)
                If _hScroll.Value > Math.Max(0, totalW - viewW) Then _hScroll.Value = Math.Max(0, totalW - viewW)
            ElseIf _hScroll.Value <> 0 Then
                _hScroll.Value = 0
            End If
        End Sub

        ''' <summary>The width the tree part of the first column takes for a node: indent, button, check box and images.</summary>
        Private Function TreeAreaWidth(n As TreeListNode) As Integer
            Dim w As Integer = n.Level * IndentWidth
            If OptionsView.ShowRoot OrElse n.Level > 0 Then w += IndentWidth
            If ShowsCheckBox(n) Then w += CheckSize + 4
            If StateImageOf(n) >= 0 Then w += ImageSizeOf(StateImageList).Width + 2
            If SelectImageOf(n) >= 0 Then w += ImageSizeOf(SelectImageList).Width + 2
            Return w
        End Function

        Private Function ShowsCheckBox(n As TreeListNode) As Boolean
            If n.Level = 0 AndAlso OptionsView.RootCheckBoxStyle = NodeCheckBoxStyle.None Then Return False
            If n.Level = 0 AndAlso (OptionsView.RootCheckBoxStyle = NodeCheckBoxStyle.Check OrElse OptionsView.RootCheckBoxStyle = NodeCheckBoxStyle.Radio) Then Return True
            Return OptionsView.CheckBoxesShown
        End Function

        Private Function StateImageOf(n As TreeListNode) As Integer
            If StateImageList Is Nothing Then Return -1
            Dim e As New GetStateImageEventArgs(n, n.StateImageIndex)
            RaiseEvent GetStateImage(Me, e)
            Return e.NodeImageIndex
        End Function

        Private Function SelectImageOf(n As TreeListNode) As Integer
            If SelectImageList Is Nothing Then Return -1
            Dim isFocused As Boolean = n Is _focusedNode
            Dim e As New GetSelectImageEventArgs(n, If(isFocused AndAlso n.SelectImageIndex >= 0, n.SelectImageIndex, n.ImageIndex), isFocused)
            RaiseEvent GetSelectImage(Me, e)
            Return e.NodeImageIndex
        End Function

        Private Shared Function ImageSizeOf(list As Object) As Size
            If TypeOf list Is ImageList Then Return DirectCast(list, ImageList).ImageSize
            If TypeOf list Is ImageCollection Then Return DirectCast(list, ImageCollection).ImageSize
            Return Size.Empty
        End Function

        ''' <summary>The image at an index of an ImageList or ImageCollection, or Nothing.</summary>
        Private Shared Function ImageOf(list As Object, index As Integer) As Image
            If index < 0 Then Return Nothing
            If TypeOf list Is ImageList Then
                Dim il As ImageList = DirectCast(list, ImageList)
                If index < il.Images.Count Then Return il.Images(index)
            ElseIf TypeOf list Is ImageCollection Then
                Dim ic As ImageCollection = DirectCast(list, ImageCollection)
                If index < ic.Images.Count Then Return ic.Images(index)
            End If
            Return Nothing
        End Function

        ' ================= hit testing ======================================================

        ''' <summary>What lies under a point of the control.</summary>
        Public Function CalcHitInfo(pt As Point) As TreeListHitInfo
            EnsureLayout()
            Dim area As Rectangle = DataArea()
            If Not area.Contains(pt) Then Return New TreeListHitInfo(HitInfoType.None, Nothing, Nothing, pt)
            Dim widths As List(Of KeyValuePair(Of TreeListColumn, Integer)) = ColumnWidths()
            Dim x0 As Integer = area.Left + IndicatorWidth() - _hScroll.Value
            Dim col As TreeListColumn = Nothing
            Dim colLeft As Integer = x0
            Dim x As Integer = x0
            For Each kv As KeyValuePair(Of TreeListColumn, Integer) In widths
                If pt.X >= x AndAlso pt.X < x + kv.Value Then col = kv.Key : colLeft = x : Exit For
                x += kv.Value
            Next
            Dim hh As Integer = HeaderHeight()
            If pt.Y < area.Top + hh Then Return New TreeListHitInfo(If(col Is Nothing, HitInfoType.ColumnPanel, HitInfoType.Column), Nothing, col, pt)
            Dim rowIndex As Integer = (pt.Y - area.Top - hh) \ RowHeightPx() + TopVisibleNodeIndex
            Dim s As List(Of TreeListNode) = ShownNodes()
            If rowIndex < 0 OrElse rowIndex >= s.Count Then Return New TreeListHitInfo(HitInfoType.Empty, Nothing, col, pt)
            Dim n As TreeListNode = s(rowIndex)
            If col IsNot Nothing AndAlso widths.Count > 0 AndAlso col Is widths(0).Key Then
                Dim tx As Integer = colLeft + n.Level * IndentWidth
                If OptionsView.ShowRoot OrElse n.Level > 0 Then
                    If pt.X >= tx AndAlso pt.X < tx + IndentWidth Then Return New TreeListHitInfo(If(n.HasChildren, HitInfoType.Button, HitInfoType.Row), n, col, pt)
                    tx += IndentWidth
                End If
                If ShowsCheckBox(n) Then
                    If pt.X >= tx AndAlso pt.X < tx + CheckSize + 4 Then Return New TreeListHitInfo(HitInfoType.NodeCheckBox, n, col, pt)
                    tx += CheckSize + 4
                End If
                If StateImageOf(n) >= 0 Then
                    Dim w As Integer = ImageSizeOf(StateImageList).Width + 2
                    If pt.X >= tx AndAlso pt.X < tx + w Then Return New TreeListHitInfo(HitInfoType.StateImage, n, col, pt)
                    tx += w
                End If
                If SelectImageOf(n) >= 0 Then
                    Dim w As Integer = ImageSizeOf(SelectImageList).Width + 2
                    If pt.X >= tx AndAlso pt.X < tx + w Then Return New TreeListHitInfo(HitInfoType.SelectImage, n, col, pt)
                End If
            End If
            Return New TreeListHitInfo(If(col Is Nothing, HitInfoType.Row, HitInfoType.Cell), n, col, pt)
        End Function

        ''' <summary>The bounds of a cell's content (after the tree part of the first column), or empty when it does not show.</summary>
        Private Function CellContentBounds(n As TreeListNode, c As TreeListColumn) As Rectangle
            Dim i As Integer = GetVisibleIndexByNode(n) - TopVisibleNodeIndex
            If i < 0 OrElse i >= VisibleRowCount() + 1 Then Return Rectangle.Empty
            Dim area As Rectangle = DataArea()
            Dim y As Integer = area.Top + HeaderHeight() + i * RowHeightPx()
            Dim x As Integer = area.Left + IndicatorWidth() - _hScroll.Value
            Dim first As Boolean = True
            For Each kv As KeyValuePair(Of TreeListColumn, Integer) In ColumnWidths()
                If kv.Key Is c Then
                    Dim tw As Integer = If(first, TreeAreaWidth(n), 0)
                    Return New Rectangle(x + tw, y, Math.Max(1, kv.Value - tw), RowHeightPx())
                End If
                x += kv.Value
                first = False
            Next
            Return Rectangle.Empty
        End Function

        ' ================= painting =========================================================

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            EnsureLayout()
            If _scrollToFocused Then
                _scrollToFocused = False
                MakeVisible(_focusedNode)
            End If
            Dim g As Graphics = e.Graphics
            ViewInfo.RowsInfo.Clear()
            ViewInfo.ColumnsInfo.Clear()
            Dim area As Rectangle = DataArea()
            g.FillRectangle(SystemBrushes.Window, ClientRectangle)
            If _borderStyle <> DevExpress.XtraEditors.Controls.BorderStyles.NoBorder Then
                ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
            Dim widths As List(Of KeyValuePair(Of TreeListColumn, Integer)) = ColumnWidths()
            Dim x0 As Integer = area.Left + IndicatorWidth() - _hScroll.Value
            Dim hh As Integer = HeaderHeight()
            Dim rh As Integer = RowHeightPx()
            ViewInfo.ViewRects.Client = area
            ViewInfo.ViewRects.ColumnPanel = New Rectangle(area.Left, area.Top, area.Width, hh)
            ViewInfo.ViewRects.Rows = New Rectangle(area.Left, area.Top + hh, area.Width, Math.Max(0, area.Height - hh))
            Dim oldClip As Region = g.Clip
            g.SetClip(area)

            ' header
            If hh > 0 Then
                Dim hx As Integer = x0
                If IndicatorWidth() > 0 Then DrawHeaderBack(g, New Rectangle(area.Left, area.Top, IndicatorWidth(), hh))
                For Each kv As KeyValuePair(Of TreeListColumn, Integer) In widths
                    Dim b As New Rectangle(hx, area.Top, kv.Value, hh)
                    Dim info As New ColumnInfo(kv.Key, b, Rectangle.Inflate(b, -4, -2))
                    ViewInfo.ColumnsInfo.Add(info)
                    Dim a As New AppearanceObject()
                    a.Assign(kv.Key.AppearanceHeader)
                    Dim ce As New CustomDrawColumnHeaderEventArgs(g, info, a)
                    RaiseEvent CustomDrawColumnHeader(Me, ce)
                    If Not ce.Handled Then
                        DrawHeaderBack(g, info.Bounds)
                        Dim fore As Color = If(a.Options.UseForeColor AndAlso Not a.ForeColor.IsEmpty, a.ForeColor, SystemColors.ControlText)
                        Dim hf As Font = If(a.Options.UseFont AndAlso a.Font IsNot Nothing, a.Font, Font)
                        DrawText(g, kv.Key.GetCaption(), hf, fore, info.CaptionRect, a.TextOptions, a.Options.UseTextOptions, HorzAlignment.Near)
                    End If
                    hx += kv.Value
                Next
                If hx < area.Right Then DrawHeaderBack(g, New Rectangle(hx, area.Top, area.Right - hx, hh))
            End If

            ' rows
            Dim s As List(Of TreeListNode) = ShownNodes()
            Dim y As Integer = area.Top + hh
            Dim paint As TreeListPaintAppearance = ViewInfo.PaintAppearance
            For i As Integer = TopVisibleNodeIndex To s.Count - 1
                If y >= area.Bottom Then Exit For
                Dim n As TreeListNode = s(i)
                Dim rowRect As New Rectangle(area.Left, y, area.Width, rh)
                Dim ri As New RowInfo(n, rowRect)
                ViewInfo.RowsInfo.Add(ri)
                Dim isFocused As Boolean = n Is _focusedNode
                Dim isSelected As Boolean = Selection.Contains(n)
                If IndicatorWidth() > 0 Then
                    Dim ib As New Rectangle(area.Left, y, IndicatorWidth(), rh)
                    DrawHeaderBack(g, ib)
                    If isFocused Then
                        Dim cy As Integer = ib.Top + ib.Height \ 2
                        g.FillPolygon(SystemBrushes.ControlText, New Point() {New Point(ib.Left + 4, cy - 4), New Point(ib.Left + 8, cy), New Point(ib.Left + 4, cy + 4)})
                    End If
                End If
                Dim x As Integer = x0
                Dim first As Boolean = True
                For Each kv As KeyValuePair(Of TreeListColumn, Integer) In widths
                    Dim c As TreeListColumn = kv.Key
                    Dim cellRect As New Rectangle(x, y, kv.Value, rh)
                    Dim contentRect As Rectangle = cellRect
                    If first Then
                        Dim tw As Integer = TreeAreaWidth(n)
                        contentRect = New Rectangle(x + tw, y, Math.Max(0, kv.Value - tw), rh)
                        DrawTreePart(g, n, cellRect, isSelected OrElse isFocused)
                    End If
                    ri.Cells.Add(New CellInfo(c, contentRect))
                    DrawCell(g, n, c, contentRect, isFocused, isSelected, paint)
                    If OptionsView.ShowVertLines Then
                        Using p As New Pen(LineColor(Appearance.VertLine))
                            g.DrawLine(p, cellRect.Right - 1, cellRect.Top, cellRect.Right - 1, cellRect.Bottom - 1)
                        End Using
                    End If
                    x += kv.Value
                    first = False
                Next
                If OptionsView.ShowHorzLines Then
                    Using p As New Pen(LineColor(Appearance.HorzLine))
                        g.DrawLine(p, area.Left, y + rh - 1, Math.Min(area.Right, x), y + rh - 1)
                    End Using
                End If
                If isFocused AndAlso Focused AndAlso (OptionsView.FocusRectStyle And (DrawFocusRectStyle.RowFocus Or DrawFocusRectStyle.RowFullFocus)) <> 0 Then
                    ControlPaint.DrawFocusRectangle(g, New Rectangle(x0, y, Math.Max(1, x - x0), rh))
                End If
                y += rh
            Next
            g.Clip = oldClip
        End Sub

        Private Shared Function LineColor(a As AppearanceObject) As Color
            If a.Options.UseBackColor AndAlso Not a.BackColor.IsEmpty Then Return a.BackColor
            Return Color.FromArgb(222, 222, 222)
        End Function

        Private Shared Sub DrawHeaderBack(g As Graphics, b As Rectangle)
            If b.Width <= 0 OrElse b.Height <= 0 Then Return
            g.FillRectangle(SystemBrushes.Control, b)
            Using p As New Pen(SystemColors.ControlDark)
                g.DrawLine(p, b.Left, b.Bottom - 1, b.Right - 1, b.Bottom - 1)
                g.DrawLine(p, b.Right - 1, b.Top, b.Right - 1, b.Bottom - 1)
            End Using
        End Sub

        Private Shared Sub DrawText(g As Graphics, text As String, font As Font, color As Color, bounds As Rectangle, opts As TextOptions, useOpts As Boolean, defaultAlign As HorzAlignment)
            If String.IsNullOrEmpty(text) OrElse bounds.Width <= 0 Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine
            Dim h As HorzAlignment = If(useOpts AndAlso opts.HAlignment <> HorzAlignment.Default, opts.HAlignment, defaultAlign)
            If h = HorzAlignment.Center Then flags = flags Or TextFormatFlags.HorizontalCenter
            If h = HorzAlignment.Far Then flags = flags Or TextFormatFlags.Right
            If useOpts AndAlso opts.WordWrap = WordWrap.Wrap Then flags = (flags And Not TextFormatFlags.SingleLine) Or TextFormatFlags.WordBreak
            TextRenderer.DrawText(g, text, font, bounds, color, flags)
        End Sub

        ''' <summary>Draws the indent, expand button, check box and images of a node in its first cell.</summary>
        Private Sub DrawTreePart(g As Graphics, n As TreeListNode, cellRect As Rectangle, highlighted As Boolean)
            ' No lines link parents to children, because ShowTreeLines, TreeLineStyle and
            ' ShowHierarchyIndentationLines are never read in this stub. DevExpress draws such
            ' tree lines when these options and the skin call for them.
            Dim x As Integer = cellRect.Left + n.Level * IndentWidth
            Dim cy As Integer = cellRect.Top + cellRect.Height \ 2
            If OptionsView.ShowRoot OrElse n.Level > 0 Then
                If n.HasChildren AndAlso OptionsView.ShowButtons Then
                    Dim b As New Rectangle(x + (IndentWidth - 9) \ 2, cy - 4, 9, 9)
                    g.FillRectangle(SystemBrushes.Window, b)
                    g.DrawRectangle(SystemPens.ControlDark, b)
                    g.DrawLine(SystemPens.ControlText, b.Left + 2, cy, b.Right - 2, cy)
                    If Not n.Expanded Then g.DrawLine(SystemPens.ControlText, b.Left + b.Width \ 2, b.Top + 2, b.Left + b.Width \ 2, b.Bottom - 2)
                End If
                x += IndentWidth
            End If
            If ShowsCheckBox(n) Then
                Dim b As New Rectangle(x + 1, cy - CheckSize \ 2, CheckSize, CheckSize)
                Dim e As New CustomDrawNodeCheckBoxEventArgs(g, b, New AppearanceObject(), n)
                RaiseEvent CustomDrawNodeCheckBox(Me, e)
                If Not e.Handled Then
                    Dim st As ButtonState = ButtonState.Flat
                    If n.CheckState = CheckState.Checked Then st = st Or ButtonState.Checked
                    If n.CheckState = CheckState.Indeterminate Then
                        ControlPaint.DrawMixedCheckBox(g, b, st Or ButtonState.Checked)
                    ElseIf (n.Level = 0 AndAlso OptionsView.RootCheckBoxStyle = NodeCheckBoxStyle.Radio) OrElse OptionsView.CheckBoxStyle = DefaultNodeCheckBoxStyle.Radio Then
                        ControlPaint.DrawRadioButton(g, b, st)
                    Else
                        ControlPaint.DrawCheckBox(g, b, st)
                    End If
                End If
                x += CheckSize + 4
            End If
            Dim si As Integer = StateImageOf(n)
            If si >= 0 Then
                Dim sz As Size = ImageSizeOf(StateImageList)
                Dim img As Image = ImageOf(StateImageList, si)
                If img IsNot Nothing Then g.DrawImage(img, New Rectangle(x, cy - sz.Height \ 2, sz.Width, sz.Height))
                x += sz.Width + 2
            End If
            Dim ii As Integer = SelectImageOf(n)
            If ii >= 0 Then
                Dim sz As Size = ImageSizeOf(SelectImageList)
                Dim img As Image = ImageOf(SelectImageList, ii)
                If img IsNot Nothing Then g.DrawImage(img, New Rectangle(x, cy - sz.Height \ 2, sz.Width, sz.Height))
            End If
        End Sub

        Private Sub DrawCell(g As Graphics, n As TreeListNode, c As TreeListColumn, r As Rectangle, isFocused As Boolean, isSelected As Boolean, paint As TreeListPaintAppearance)
            If r.Width <= 0 Then Return
            Dim a As New AppearanceObject()
            a.Assign(paint.Row)
            MergeAppearance(a, c.AppearanceCell)
            If isFocused AndAlso OptionsSelection.EnableAppearanceFocusedRow Then
                MergeColors(a, If(Focused, paint.FocusedRow, paint.HideSelectionRow))
                If c Is _focusedColumn AndAlso OptionsSelection.EnableAppearanceFocusedCell AndAlso Focused Then MergeColors(a, paint.FocusedCell)
            ElseIf isSelected AndAlso (OptionsSelection.MultiSelect OrElse Not isFocused) AndAlso OptionsSelection.EnableAppearanceFocusedRow Then
                MergeColors(a, paint.SelectedRow)
            End If
            Dim se As New GetCustomNodeCellStyleEventArgs(n, c, a)
            RaiseEvent NodeCellStyle(Me, se)
            Dim value As Object = n.GetValue(c)
            Dim item As RepositoryItem = c.ColumnEdit
            Dim checkItem As RepositoryItemCheckEdit = TryCast(item, RepositoryItemCheckEdit)
            Dim viewInfo As Object = Nothing
            If checkItem IsNot Nothing Then
                Dim cv As New DevExpress.XtraEditors.ViewInfo.CheckEditViewInfo(checkItem)
                cv.EditValue = value
                cv.Bounds = r
                cv.CheckInfo.CheckState = checkItem.StateOf(value)
                cv.CheckInfo.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Standard
                cv.CheckInfo.Bounds = r
                viewInfo = cv
            End If
            Dim text As String = If(checkItem IsNot Nothing OrElse TypeOf value Is Image, "", n.GetDisplayText(c))
            Dim de As New CustomDrawNodeCellEventArgs(g, r, a, n, c, value, text, viewInfo)
            RaiseEvent CustomDrawNodeCell(Me, de)
            If de.Handled Then Return
            Dim back As Color = If(a.BackColor.IsEmpty, SystemColors.Window, a.BackColor)
            Using br As New SolidBrush(back)
                g.FillRectangle(br, r)
            End Using
            If checkItem IsNot Nothing Then
                Dim ci As DevExpress.Utils.CheckObjectInfoArgs = DirectCast(viewInfo, DevExpress.XtraEditors.ViewInfo.CheckEditViewInfo).CheckInfo
                If ci.CheckStyle <> DevExpress.XtraEditors.Controls.CheckStyles.Empty Then
                    Dim b As New Rectangle(r.Left + (r.Width - CheckSize) \ 2, r.Top + (r.Height - CheckSize) \ 2, CheckSize, CheckSize)
                    Dim st As CheckState = If(ci.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UnCheck, CheckState.Unchecked, ci.CheckState)
                    Dim bs As ButtonState = ButtonState.Flat
                    If Not checkItem.Enabled OrElse Not CanEdit(c) Then bs = bs Or ButtonState.Inactive
                    If st = CheckState.Indeterminate Then
                        ControlPaint.DrawMixedCheckBox(g, b, bs Or ButtonState.Checked)
                    ElseIf ci.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio Then
                        ControlPaint.DrawRadioButton(g, b, If(st = CheckState.Checked, bs Or ButtonState.Checked, bs))
                    Else
                        ControlPaint.DrawCheckBox(g, b, If(st = CheckState.Checked, bs Or ButtonState.Checked, bs))
                    End If
                End If
            ElseIf TypeOf value Is Image Then
                Dim img As Image = DirectCast(value, Image)
                Dim sz As Size = img.Size
                If sz.Height > r.Height - 2 Then sz = New Size(CInt(sz.Width * (r.Height - 2) / Math.Max(1, sz.Height)), r.Height - 2)
                g.DrawImage(img, New Rectangle(r.Left + (r.Width - sz.Width) \ 2, r.Top + (r.Height - sz.Height) \ 2, sz.Width, sz.Height))
            ElseIf TypeOf value Is Color AndAlso String.IsNullOrEmpty(de.CellText) = False AndAlso item Is Nothing Then
                Using br As New SolidBrush(DirectCast(value, Color))
                    g.FillRectangle(br, Rectangle.Inflate(r, -3, -3))
                End Using
            Else
                Dim cf As Font = If(a.Options.UseFont, a.Font, RowFont())
                Dim fore As Color = If(a.ForeColor.IsEmpty, SystemColors.WindowText, a.ForeColor)
                If a.FontStyleDelta <> FontStyle.Regular AndAlso Not a.Options.UseFont Then
                    Using f As New Font(cf, cf.Style Or a.FontStyleDelta)
                        DrawText(g, de.CellText, f, fore, Rectangle.Inflate(r, -2, 0), a.TextOptions, a.Options.UseTextOptions, HorzAlignment.Near)
                    End Using
                Else
                    DrawText(g, de.CellText, cf, fore, Rectangle.Inflate(r, -2, 0), a.TextOptions, a.Options.UseTextOptions, HorzAlignment.Near)
                End If
            End If
            If isFocused AndAlso c Is _focusedColumn AndAlso Focused AndAlso (OptionsView.FocusRectStyle And DrawFocusRectStyle.CellFocus) <> 0 Then
                ControlPaint.DrawFocusRectangle(g, r)
            End If
        End Sub

        Private Shared Sub MergeAppearance(target As AppearanceObject, src As AppearanceObject)
            MergeColors(target, src)
            If src.Options.UseFont AndAlso src.Font IsNot Nothing Then target.Font = src.Font
            If src.Options.UseTextOptions Then
                target.TextOptions.Assign(src.TextOptions)
                target.Options.UseTextOptions = True
            End If
            If src.FontStyleDelta <> FontStyle.Regular Then target.FontStyleDelta = src.FontStyleDelta
        End Sub

        Private Shared Sub MergeColors(target As AppearanceObject, src As AppearanceObject)
            If Not src.BackColor.IsEmpty Then target.BackColor = src.BackColor
            If Not src.ForeColor.IsEmpty Then target.ForeColor = src.ForeColor
        End Sub

        ' ================= mouse and keyboard ===============================================

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If Not Focused Then Focus()
            MyBase.OnMouseDown(e)
            Dim hi As TreeListHitInfo = CalcHitInfo(e.Location)
            _dragNode = Nothing
            If hi.Node Is Nothing Then Return
            If e.Button = MouseButtons.Left Then
                Select Case hi.HitInfoType
                    Case HitInfoType.Button
                        hi.Node.Expanded = Not hi.Node.Expanded
                        Return
                    Case HitInfoType.NodeCheckBox
                        ToggleCheck(hi.Node)
                        Return
                End Select
            End If
            Dim wasFocused As Boolean = hi.Node Is _focusedNode AndAlso hi.Column Is _focusedColumn
            If e.Button = MouseButtons.Left AndAlso OptionsSelection.MultiSelect AndAlso (ModifierKeys And Keys.Control) = Keys.Control Then
                If Selection.Contains(hi.Node) Then Selection.Remove(hi.Node) Else Selection.Add(hi.Node)
                SetFocusedNode(hi.Node, False)
                _selectionAnchor = hi.Node
            ElseIf e.Button = MouseButtons.Left AndAlso OptionsSelection.MultiSelect AndAlso (ModifierKeys And Keys.Shift) = Keys.Shift AndAlso _selectionAnchor IsNot Nothing Then
                Dim s As List(Of TreeListNode) = ShownNodes()
                Dim a As Integer = s.IndexOf(_selectionAnchor), b As Integer = s.IndexOf(hi.Node)
                If a >= 0 AndAlso b >= 0 Then
                    Selection.Clear()
                    For k As Integer = Math.Min(a, b) To Math.Max(a, b)
                        Selection.Add(s(k))
                    Next
                End If
                SetFocusedNode(hi.Node, False)
            Else
                If OptionsSelection.MultiSelect AndAlso Not (e.Button = MouseButtons.Right AndAlso Selection.Contains(hi.Node)) Then Selection.SelectNode(hi.Node)
                SetFocusedNode(hi.Node, False)
                _selectionAnchor = hi.Node
            End If
            If _focusedNode IsNot hi.Node Then Return
            If hi.Column IsNot Nothing AndAlso hi.Column.OptionsColumn.AllowFocus Then FocusedColumn = hi.Column
            If e.Button = MouseButtons.Left Then
                If hi.HitInfoType = HitInfoType.Cell AndAlso hi.Column IsNot Nothing Then
                    Dim checkItem As RepositoryItemCheckEdit = TryCast(EditItemFor(hi.Node, hi.Column), RepositoryItemCheckEdit)
                    If checkItem IsNot Nothing Then
                        If CanEdit(hi.Column) AndAlso checkItem.Enabled AndAlso Not checkItem.ReadOnly AndAlso ShowingEditorAllowed() Then
                            Dim st As CheckState = checkItem.StateOf(hi.Node.GetValue(hi.Column))
                            Dim nv As Object = If(st = CheckState.Checked, checkItem.ValueUnchecked, checkItem.ValueChecked)
                            SetCellValue(hi.Node, hi.Column, nv)
                            checkItem.RaiseCheckedChanged(Me)
                        End If
                    ElseIf wasFocused OrElse e.Clicks > 1 Then
                        ShowEditor()
                    End If
                End If
                If OptionsDragAndDrop.DragNodesMode <> DragNodesMode.None Then
                    _dragNode = hi.Node
                    _dragStart = e.Location
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _dragNode IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                Dim d As Size = SystemInformation.DragSize
                If Math.Abs(e.X - _dragStart.X) > d.Width OrElse Math.Abs(e.Y - _dragStart.Y) > d.Height Then
                    Dim n As TreeListNode = _dragNode
                    _dragNode = Nothing
                    AllowDrop = True
                    DoDragDrop(New DataObject(GetType(TreeListNode).FullName, n), DragDropEffects.Move Or DragDropEffects.Copy)
                End If
            End If
            ' The hot node is tracked and the tree repainted, but OnPaint never uses it, so no
            ' hot-tracked row look is drawn. DevExpress highlights the row under the mouse when
            ' this option is True.
            If OptionsSelection.EnableAppearanceHotTrackedRow = DefaultBoolean.True Then
                Dim hn As TreeListNode = CalcHitInfo(e.Location).Node
                If hn IsNot _hotNode Then _hotNode = hn : Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _dragNode = Nothing
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Right Then
                Dim hi As TreeListHitInfo = CalcHitInfo(e.Location)
                ' The menu starts empty and shows only if a PopupMenuShowing handler adds items to
                ' it. DevExpress fills it first with built-in items, such as sorting commands for
                ' a column header, and the event can then change them.
                Dim menu As New DevExpress.Utils.Menu.DXPopupMenu()
                Dim pe As New PopupMenuShowingEventArgs(menu, e.Location, hi)
                RaiseEvent PopupMenuShowing(Me, pe)
                If pe.Allow AndAlso pe.Menu IsNot Nothing AndAlso pe.Menu.Items.Count > 0 Then pe.Menu.ShowPopup(Me, e.Location)
            End If
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim hi As TreeListHitInfo = CalcHitInfo(e.Location)
            If hi.Node Is Nothing Then Return
            RaiseEvent RowClick(Me, New RowClickEventArgs(e, hi))
            If hi.Column IsNot Nothing AndAlso (hi.HitInfoType = HitInfoType.Cell) Then RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(e, hi))
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim hi As TreeListHitInfo = CalcHitInfo(e.Location)
            If hi.Node IsNot Nothing AndAlso hi.Node.HasChildren AndAlso OptionsBehavior.AllowExpandOnDblClick AndAlso hi.HitInfoType <> HitInfoType.Button AndAlso hi.HitInfoType <> HitInfoType.NodeCheckBox AndAlso _editor Is Nothing Then
                hi.Node.Expanded = Not hi.Node.Expanded
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            If _hotNode IsNot Nothing Then _hotNode = Nothing : Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If _vScroll.Visible Then TopVisibleNodeIndex = TopVisibleNodeIndex - Math.Sign(e.Delta) * 3
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim s As List(Of TreeListNode) = ShownNodes()
            Dim i As Integer = If(_focusedNode Is Nothing, -1, s.IndexOf(_focusedNode))
            Select Case e.KeyCode
                Case Keys.Down
                    If i + 1 < s.Count Then SetFocusedNode(s(i + 1), False)
                Case Keys.Up
                    If i > 0 Then SetFocusedNode(s(i - 1), False)
                Case Keys.Home
                    If s.Count > 0 Then SetFocusedNode(s(0), False)
                Case Keys.End
                    If s.Count > 0 Then SetFocusedNode(s(s.Count - 1), False)
                Case Keys.PageDown
                    If s.Count > 0 Then SetFocusedNode(s(Math.Min(s.Count - 1, i + VisibleRowCount())), False)
                Case Keys.PageUp
                    If s.Count > 0 Then SetFocusedNode(s(Math.Max(0, i - VisibleRowCount())), False)
                Case Keys.Right
                    If _focusedNode IsNot Nothing AndAlso _focusedNode.HasChildren Then
                        If Not _focusedNode.Expanded Then _focusedNode.Expanded = True Else SetFocusedNode(_focusedNode.FirstNode, False)
                    End If
                Case Keys.Left
                    If _focusedNode IsNot Nothing Then
                        If _focusedNode.Expanded AndAlso _focusedNode.HasChildren Then
                            _focusedNode.Expanded = False
                        ElseIf _focusedNode.ParentNode IsNot Nothing Then
                            SetFocusedNode(_focusedNode.ParentNode, False)
                        End If
                    End If
                Case Keys.Space
                    If _focusedNode IsNot Nothing AndAlso ShowsCheckBox(_focusedNode) Then ToggleCheck(_focusedNode)
                Case Keys.F2, Keys.Enter
                    ShowEditor()
                Case Else
                    Return
            End Select
            e.Handled = True
        End Sub

        Private Sub ToggleCheck(n As TreeListNode)
            Dim prev As CheckState = n.CheckState
            Dim nextState As CheckState = If(prev = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
            Dim b As New CheckNodeEventArgs(n, prev, nextState)
            RaiseEvent BeforeCheckNode(Me, b)
            If Not b.CanCheck Then Return
            n.CheckState = b.State
            RaiseEvent AfterCheckNode(Me, New NodeEventArgs(n))
        End Sub

        ' ---- drag and drop -----------------------------------------------------------------

        ''' <summary>A dragged node of this tree may be dropped (moved, or copied with Ctrl) unless a handler or the drag image index (-1) says no.</summary>
        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            Dim isNode As Boolean = OptionsDragAndDrop.DragNodesMode <> DragNodesMode.None AndAlso e.Data IsNot Nothing AndAlso e.Data.GetDataPresent(GetType(TreeListNode))
            If isNode Then e.Effect = If((e.KeyState And 8) = 8, DragDropEffects.Copy, DragDropEffects.Move) And e.AllowedEffect
            MyBase.OnDragOver(e)
            If Not isNode Then Return
            Dim pt As Point = PointToClient(New Point(e.X, e.Y))
            Dim target As TreeListNode = CalcHitInfo(pt).Node
            Dim ce As New CalcNodeDragImageIndexEventArgs(target, pt, e, If(target Is Nothing, -1, 0))
            RaiseEvent CalcNodeDragImageIndex(Me, ce)
            If ce.ImageIndex < 0 Then e.Effect = DragDropEffects.None
        End Sub

        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            MyBase.OnDragDrop(e)
            ' DropNodesMode is never read in this stub. The dropped node always becomes the last
            ' child of the node under the mouse, and it is moved even when the chosen effect is
            ' Copy. DevExpress can also drop a node before or after the target, and copies it on a
            ' Copy drop.
            If OptionsDragAndDrop.DragNodesMode = DragNodesMode.None OrElse e.Effect = DragDropEffects.None OrElse _boundList IsNot Nothing Then Return
            Dim n As TreeListNode = TryCast(e.Data.GetData(GetType(TreeListNode)), TreeListNode)
            If n Is Nothing OrElse n.TreeList IsNot Me OrElse Not GetNodeList().Contains(n) Then Return
            Dim target As TreeListNode = CalcHitInfo(PointToClient(New Point(e.X, e.Y))).Node
            If target Is Nothing OrElse target Is n Then Return
            Dim oldParent As TreeListNode = n.ParentNode
            If MoveNode(n, target) Then
                target.SetExpandedRaw(True)
                OnStructureChanged()
                RaiseEvent AfterDragNode(Me, New AfterDragNodeEventArgs(n, oldParent))
            End If
        End Sub

        ' ================= editing ==========================================================

        Private Function CanEdit(c As TreeListColumn) As Boolean
            Return OptionsBehavior.Editable AndAlso Not OptionsBehavior.ReadOnly AndAlso c.OptionsColumn.AllowEdit AndAlso Not c.OptionsColumn.ReadOnly
        End Function

        Private Function ShowingEditorAllowed() As Boolean
            Dim ce As New CancelEventArgs()
            RaiseEvent ShowingEditor(Me, ce)
            Return Not ce.Cancel
        End Function

        Private Function EditItemFor(n As TreeListNode, c As TreeListColumn) As RepositoryItem
            Dim ge As New GetCustomNodeCellEditEventArgs(n, c, c.ColumnEdit)
            RaiseEvent CustomNodeCellEditForEditing(Me, ge)
            Return ge.RepositoryItem
        End Function

        ''' <summary>Opens the editor of the focused cell.</summary>
        Public Sub ShowEditor()
            Dim n As TreeListNode = _focusedNode
            Dim c As TreeListColumn = _focusedColumn
            If n Is Nothing OrElse c Is Nothing OrElse Not c.Visible OrElse Not CanEdit(c) Then Return
            If Not ShowingEditorAllowed() Then Return
            CloseEditor()
            Dim item As RepositoryItem = EditItemFor(n, c)
            If TypeOf item Is RepositoryItemCheckEdit Then Return
            If item IsNot Nothing AndAlso (item.ReadOnly OrElse Not item.Enabled) Then Return
            Dim r As Rectangle = CellContentBounds(n, c)
            If r.IsEmpty Then Return
            ' With no ColumnEdit this stub edits every cell in a plain TextBox. DevExpress picks a
            ' default in-place editor that fits the column's data type, such as a check editor for
            ' Boolean values.
            Dim ed As Control = If(item IsNot Nothing, item.CreateEditor(), New TextBox())
            _editNode = n
            _editColumn = c
            _editItem = item
            ed.Bounds = r
            ed.Font = CellFont(c)
            SetEditorValue(ed, n.GetValue(c))
            AddHandler ed.KeyDown, AddressOf Editor_KeyDown
            AddHandler ed.Leave, AddressOf Editor_Leave
            _editor = ed
            Controls.Add(ed)
            ed.BringToFront()
            ed.Focus()
            If TypeOf ed Is TextBoxBase AndAlso OptionsBehavior.AutoSelectAllInEditor Then DirectCast(ed, TextBoxBase).SelectAll()
        End Sub

        Private Shared Sub SetEditorValue(ed As Control, value As Object)
            Dim p As PropertyInfo = ed.GetType().GetProperty("EditValue")
            If p IsNot Nothing AndAlso p.CanWrite Then
                p.SetValue(ed, value, Nothing)
            Else
                ed.Text = If(value Is Nothing, "", Convert.ToString(value))
            End If
        End Sub

        Private Shared Function GetEditorValue(ed As Control) As Object
            Dim p As PropertyInfo = ed.GetType().GetProperty("EditValue")
            If p IsNot Nothing Then Return p.GetValue(ed, Nothing)
            Return ed.Text
        End Function

        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                CloseEditor()
                Focus()
                e.Handled = True
            ElseIf e.KeyCode = Keys.Escape Then
                CancelEditor()
                Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub Editor_Leave(sender As Object, e As EventArgs)
            If sender Is _editor Then BeginInvoke(New MethodInvoker(AddressOf CloseEditor))
        End Sub

        ''' <summary>Writes the editor's value to the cell, keeping the editor open.</summary>
        Public Sub PostEditor()
            If _editor Is Nothing OrElse _editNode Is Nothing Then Return
            Dim v As Object = GetEditorValue(_editor)
            Dim old As Object = _editNode.GetValue(_editColumn)
            If TypeOf v Is String AndAlso old IsNot Nothing AndAlso Not TypeOf old Is String Then
                Try
                    v = Convert.ChangeType(v, old.GetType())
                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                    Return
                End Try
            End If
            If Object.Equals(v, old) Then Return
            SetCellValue(_editNode, _editColumn, v)
        End Sub

        Private Sub SetCellValue(n As TreeListNode, c As TreeListColumn, v As Object)
            Dim ce As New CellValueChangedEventArgs(n, c, v)
            ' This is raised once, just before a posted editor value or a toggled check cell is
            ' written. In DevExpress, CellValueChanging fires while the user is still changing the
            ' active editor's value, before that value is posted.
            RaiseEvent CellValueChanging(Me, ce)
            n.SetValue(c, v)
        End Sub

        ''' <summary>Posts the editor's value and closes the editor.</summary>
        Public Sub CloseEditor()
            If _editor Is Nothing Then Return
            PostEditor()
            CancelEditor()
        End Sub

        Public Sub CancelEditor()
            Dim ed As Control = _editor
            If ed Is Nothing Then Return
            _editor = Nothing
            _editNode = Nothing
            _editColumn = Nothing
            _editItem = Nothing
            RemoveHandler ed.KeyDown, AddressOf Editor_KeyDown
            RemoveHandler ed.Leave, AddressOf Editor_Leave
            Controls.Remove(ed)
            ed.Dispose()
            Invalidate()
        End Sub

        ' ================= events ===========================================================

        Public Event Load As EventHandler
        Public Event LayoutUpdated As EventHandler
        Public Event SelectionChanged As EventHandler
        Public Event ShowingEditor As CancelEventHandler
        Public Event FocusedNodeChanged As FocusedNodeChangedEventHandler
        Public Event BeforeFocusNode As BeforeFocusNodeEventHandler
        Public Event BeforeCheckNode As CheckNodeEventHandler
        Public Event AfterCheckNode As NodeEventHandler
        Public Event AfterExpand As NodeEventHandler
        Public Event AfterCollapse As NodeEventHandler
        Public Event AfterDragNode As AfterDragNodeEventHandler
        Public Event CalcNodeDragImageIndex As CalcNodeDragImageIndexEventHandler
        Public Event NodeChanged As NodeChangedEventHandler
        Public Event CellValueChanging As CellValueChangedEventHandler
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CustomColumnSort As CustomColumnSortEventHandler
        Public Event CustomDrawColumnHeader As CustomDrawColumnHeaderEventHandler
        Public Event CustomDrawNodeCell As CustomDrawNodeCellEventHandler
        Public Event CustomDrawNodeCheckBox As CustomDrawNodeCheckBoxEventHandler
        Public Event CustomNodeCellEditForEditing As GetCustomNodeCellEditEventHandler
        Public Event NodeCellStyle As GetCustomNodeCellStyleEventHandler
        ''' <summary>
        ''' This event is never raised, since this stub draws no preview section. DevExpress raises
        ''' it to get each node's preview text when previews are shown.
        ''' </summary>
        Public Event GetPreviewText As GetPreviewTextEventHandler
        Public Event GetSelectImage As GetSelectImageEventHandler
        Public Event GetStateImage As GetStateImageEventHandler
        Public Event PopupMenuShowing As PopupMenuShowingEventHandler
        Public Event RowClick As RowClickEventHandler
        Public Event RowCellClick As RowCellClickEventHandler

    End Class

End Namespace
