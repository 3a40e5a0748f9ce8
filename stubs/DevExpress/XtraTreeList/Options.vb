' Stand-in for the option and appearance groups of DevExpress.XtraTreeList.TreeList
' (OptionsView, OptionsBehavior, OptionsSelection, ... and Appearance) and for its hit-test
' result TreeListHitInfo.

Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraTreeList

    ''' <summary>Base of the option groups: a change redraws the owning tree.</summary>
    Public Class TreeListOptionsBase
        Friend Owner As TreeList
        Protected Sub Changed()
            Owner?.OnColumnsChanged()
        End Sub
    End Class

    Public Class TreeListOptionsView
        Inherits TreeListOptionsBase
        Private _autoWidth As Boolean = True
        Private _showCheckBoxes, _showColumns, _showIndicator, _showRoot, _showButtons, _showHorzLines, _showVertLines As Boolean

        Public Sub New()
            _showColumns = True : _showIndicator = True : _showRoot = True : _showButtons = True
            _showHorzLines = True : _showVertLines = True
        End Sub

        Private Sub SetFlag(ByRef field As Boolean, value As Boolean)
            field = value
            Changed()
        End Sub

        Public Property AutoWidth As Boolean
            Get
                Return _autoWidth
            End Get
            Set(value As Boolean)
                SetFlag(_autoWidth, value)
            End Set
        End Property
        Public Property ShowCheckBoxes As Boolean
            Get
                Return _showCheckBoxes
            End Get
            Set(value As Boolean)
                SetFlag(_showCheckBoxes, value)
            End Set
        End Property
        Public Property ShowColumns As Boolean
            Get
                Return _showColumns
            End Get
            Set(value As Boolean)
                SetFlag(_showColumns, value)
            End Set
        End Property
        Public Property ShowIndicator As Boolean
            Get
                Return _showIndicator
            End Get
            Set(value As Boolean)
                SetFlag(_showIndicator, value)
            End Set
        End Property
        Public Property ShowRoot As Boolean
            Get
                Return _showRoot
            End Get
            Set(value As Boolean)
                SetFlag(_showRoot, value)
            End Set
        End Property
        Public Property ShowButtons As Boolean
            Get
                Return _showButtons
            End Get
            Set(value As Boolean)
                SetFlag(_showButtons, value)
            End Set
        End Property
        Public Property ShowHorzLines As Boolean
            Get
                Return _showHorzLines
            End Get
            Set(value As Boolean)
                SetFlag(_showHorzLines, value)
            End Set
        End Property
        Public Property ShowVertLines As Boolean
            Get
                Return _showVertLines
            End Get
            Set(value As Boolean)
                SetFlag(_showVertLines, value)
            End Set
        End Property

        ''' <summary>
        ''' These auto-properties, like every property of the option groups below, only store their
        ''' value: setting one neither redraws the tree nor raises any notice. Only the eight flags
        ''' above call Changed. In DevExpress, a change to any option property raises the group's
        ''' change notification and the tree updates.
        ''' </summary>
        Public Property CheckBoxStyle As DefaultNodeCheckBoxStyle = DefaultNodeCheckBoxStyle.Default
        Public Property RootCheckBoxStyle As NodeCheckBoxStyle = NodeCheckBoxStyle.Default
        Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        Public Property RowImagesShowMode As RowImagesShowMode = RowImagesShowMode.Default
        Public Property ShowBandsMode As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowFilterPanelMode As ShowFilterPanelMode = ShowFilterPanelMode.Default
        Public Property ShowFirstLines As Boolean = True
        Public Property ShowHierarchyIndentationLines As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowTreeLines As DefaultBoolean = DefaultBoolean.Default
        Public Property TreeLineStyle As LineStyle = LineStyle.Percent50

        ''' <summary>Whether check boxes show: ShowCheckBoxes or a check box style asked for.</summary>
        Friend ReadOnly Property CheckBoxesShown As Boolean
            Get
                Return _showCheckBoxes OrElse CheckBoxStyle = DefaultNodeCheckBoxStyle.Check OrElse CheckBoxStyle = DefaultNodeCheckBoxStyle.Radio
            End Get
        End Property
    End Class

    Public Class TreeListOptionsBehavior
        Inherits TreeListOptionsBase
        Public Property AllowExpandOnDblClick As Boolean = True
        Public Property AutoNodeHeight As Boolean = True
        Public Property AutoSelectAllInEditor As Boolean = True
        Public Property Editable As Boolean = True
        Public Property PopulateServiceColumns As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property ResizeNodes As Boolean = True
    End Class

    Public Class TreeListOptionsClipboard
        Public Property AllowCopy As DefaultBoolean = DefaultBoolean.Default
    End Class

    Public Class TreeListOptionsCustomization
        Public Property AllowBandMoving As Boolean = True
        Public Property AllowBandResizing As Boolean = True
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowFilter As Boolean = True
    End Class

    Public Class TreeListOptionsDragAndDrop
        Public Property DragNodesMode As DragNodesMode = DragNodesMode.None
        Public Property DropNodesMode As DropNodesMode = DropNodesMode.Default
    End Class

    Public Class TreeListOptionsFilter
        Public Property AllowAutoFilterConditionChange As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowMRUFilterList As Boolean = True
    End Class

    Public Class TreeListOptionsFind
        Public Property AllowFindPanel As Boolean = True
    End Class

    Public Class TreeListOptionsLayout
        Public Property AddNewColumns As Boolean = True
    End Class

    ''' <summary>Which context menus the tree shows.</summary>
    Public Class TreeListOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableNodeMenu As Boolean = True
        Public Property ShowAutoFilterRowItem As Boolean = True
        Public Property ShowExpandCollapseItems As Boolean = True
    End Class

    Public Class TreeListOptionsSelection
        Inherits TreeListOptionsBase
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property EnableAppearanceHotTrackedRow As DefaultBoolean = DefaultBoolean.Default
        Public Property KeepSelectedOnClick As Boolean = True
        Public Property MultiSelect As Boolean
        Public Property UseIndicatorForSelection As Boolean
    End Class

    ''' <summary>The appearances of the tree's parts.</summary>
    Public Class TreeListAppearanceCollection
        Public ReadOnly Property Row As New AppearanceObject()
        Public ReadOnly Property FocusedRow As New AppearanceObject()
        Public ReadOnly Property FocusedCell As New AppearanceObject()
        Public ReadOnly Property SelectedRow As New AppearanceObject()
        Public ReadOnly Property HideSelectionRow As New AppearanceObject()
        Public ReadOnly Property HorzLine As New AppearanceObject()
        Public ReadOnly Property VertLine As New AppearanceObject()
        Public ReadOnly Property HeaderPanel As New AppearanceObject()
        Public ReadOnly Property Empty As New AppearanceObject()
    End Class

    ''' <summary>What lies under a point of the tree list.</summary>
    Public Class TreeListHitInfo
        Public Sub New()
        End Sub
        Friend Sub New(hitType As HitInfoType, node As TreeListNode, column As TreeListColumn, point As Point)
            HitInfoType = hitType
            Me.Node = node
            Me.Column = column
            MousePoint = point
        End Sub
        Public ReadOnly Property HitInfoType As HitInfoType = HitInfoType.None
        Public ReadOnly Property Node As TreeListNode
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property MousePoint As Point
        Public ReadOnly Property InRow As Boolean
            Get
                Return Node IsNot Nothing
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.ViewInfo

    ''' <summary>A cell as last drawn.</summary>
    Public Class CellInfo
        Friend Sub New(column As TreeListColumn, bounds As Rectangle)
            Me.Column = column
            Me.Bounds = bounds
        End Sub
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property Bounds As Rectangle
    End Class

    ''' <summary>A row as last drawn, with its cells in visible column order.</summary>
    Public Class RowInfo
        Friend Sub New(node As TreeListNode, bounds As Rectangle)
            Me.Node = node
            Me.Bounds = bounds
        End Sub
        Public ReadOnly Property Node As TreeListNode
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Cells As New CellInfoCollection()
    End Class

    Public Class CellInfoCollection
        Inherits System.Collections.ObjectModel.Collection(Of CellInfo)
        ''' <summary>The cell at this visible index, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(index As Integer) As CellInfo
            Get
                If index < 0 OrElse index >= Count Then Return Nothing
                Return Items(index)
            End Get
        End Property
    End Class

    ''' <summary>The rows on screen; an index or node with no row on screen gives Nothing.</summary>
    Public Class RowsInfoCollection
        Inherits System.Collections.ObjectModel.Collection(Of RowInfo)
        Default Public Overloads ReadOnly Property Item(index As Integer) As RowInfo
            Get
                If index < 0 OrElse index >= Count Then Return Nothing
                Return Items(index)
            End Get
        End Property
        Default Public Overloads ReadOnly Property Item(node As TreeListNode) As RowInfo
            Get
                For Each r As RowInfo In Items
                    If r.Node Is node Then Return r
                Next
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>The parts of a column header; custom drawing may clear them to draw the caption alone.</summary>
    Public Class HeaderInnerElements
        Inherits System.Collections.CollectionBase
    End Class

    ''' <summary>A column header as it is drawn.</summary>
    Public Class ColumnInfo
        Friend Sub New(column As TreeListColumn, bounds As Rectangle, captionRect As Rectangle)
            Me.Column = column
            Me.Bounds = bounds
            Me.CaptionRect = captionRect
        End Sub
        Public ReadOnly Property Column As TreeListColumn
        Public Property Bounds As Rectangle
        Public Property CaptionRect As Rectangle
        Public ReadOnly Property InnerElements As New HeaderInnerElements()
    End Class

    Public Class TreeListViewRects
        Public Property Client As Rectangle
        Public Property ColumnPanel As Rectangle
        Public Property Rows As Rectangle
    End Class

    ''' <summary>The appearances the tree paints with.</summary>
    Public Class TreeListPaintAppearance
        Friend Sub New(a As TreeListAppearanceCollection)
            _source = a
        End Sub
        Private ReadOnly _source As TreeListAppearanceCollection
        ''' <summary>
        ''' The fallback colours picked here are fixed values. In DevExpress the paint appearances
        ''' come from the active skin or look and feel, so their colours change with it.
        ''' </summary>
        Private Shared Function Pick(a As AppearanceObject, back As Color, fore As Color) As AppearanceObject
            Dim r As New AppearanceObject()
            r.Assign(a)
            If Not a.Options.UseBackColor OrElse a.BackColor.IsEmpty Then r.BackColor = back
            If Not a.Options.UseForeColor OrElse a.ForeColor.IsEmpty Then r.ForeColor = fore
            Return r
        End Function
        Public ReadOnly Property Row As AppearanceObject
            Get
                Return Pick(_source.Row, SystemColors.Window, SystemColors.WindowText)
            End Get
        End Property
        Public ReadOnly Property SelectedRow As AppearanceObject
            Get
                Return Pick(_source.SelectedRow, Color.FromArgb(205, 230, 247), SystemColors.WindowText)
            End Get
        End Property
        Public ReadOnly Property FocusedRow As AppearanceObject
            Get
                Return Pick(_source.FocusedRow, Color.FromArgb(153, 201, 239), SystemColors.WindowText)
            End Get
        End Property
        Public ReadOnly Property FocusedCell As AppearanceObject
            Get
                Return Pick(_source.FocusedCell, Color.FromArgb(153, 201, 239), SystemColors.WindowText)
            End Get
        End Property
        Public ReadOnly Property HideSelectionRow As AppearanceObject
            Get
                Return Pick(_source.HideSelectionRow, Color.FromArgb(225, 225, 225), SystemColors.WindowText)
            End Get
        End Property
    End Class

    ''' <summary>What the tree last drew: rows, header cells and areas.</summary>
    Public Class TreeListViewInfo
        Friend Sub New(appearance As TreeListAppearanceCollection)
            PaintAppearance = New TreeListPaintAppearance(appearance)
        End Sub
        Public ReadOnly Property RowsInfo As New RowsInfoCollection()
        Public ReadOnly Property ColumnsInfo As New List(Of ColumnInfo)()
        Public ReadOnly Property ViewRects As New TreeListViewRects()
        Public ReadOnly Property PaintAppearance As TreeListPaintAppearance
    End Class

    ''' <summary>Names the cell a tool tip belongs to (the object passed to ToolTipControlInfo).</summary>
    Public Class TreeListCellToolTipInfo
        Public Sub New(node As TreeListNode, column As TreeListColumn, obj As Object)
            Me.Node = node
            Me.Column = column
            Me.Object = obj
        End Sub
        Public ReadOnly Property Node As TreeListNode
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property [Object] As Object
        Public Overrides Function Equals(o As Object) As Boolean
            Dim t As TreeListCellToolTipInfo = TryCast(o, TreeListCellToolTipInfo)
            Return t IsNot Nothing AndAlso t.Node Is Node AndAlso t.Column Is Column
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return If(Node Is Nothing, 0, Node.GetHashCode()) Xor If(Column Is Nothing, 0, Column.GetHashCode())
        End Function
    End Class

End Namespace
