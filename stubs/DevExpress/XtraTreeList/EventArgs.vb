' Stand-in for the event arguments and handler delegates of DevExpress.XtraTreeList: node,
' focus, check, cell value, custom draw, style, image, sort and drag events of the tree list.

Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraTreeList

    Public Class NodeEventArgs
        Inherits EventArgs
        Public Sub New(node As TreeListNode)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As TreeListNode
    End Class
    Public Delegate Sub NodeEventHandler(sender As Object, e As NodeEventArgs)

    Public Class FocusedNodeChangedEventArgs
        Inherits NodeEventArgs
        Public Sub New(oldNode As TreeListNode, node As TreeListNode)
            MyBase.New(node)
            Me.OldNode = oldNode
        End Sub
        Public ReadOnly Property OldNode As TreeListNode
    End Class
    Public Delegate Sub FocusedNodeChangedEventHandler(sender As Object, e As FocusedNodeChangedEventArgs)

    Public Class BeforeFocusNodeEventArgs
        Inherits NodeEventArgs
        Public Sub New(oldNode As TreeListNode, node As TreeListNode)
            MyBase.New(node)
            Me.OldNode = oldNode
        End Sub
        Public ReadOnly Property OldNode As TreeListNode
        Public Property CanFocus As Boolean = True
    End Class
    Public Delegate Sub BeforeFocusNodeEventHandler(sender As Object, e As BeforeFocusNodeEventArgs)

    Public Class CheckNodeEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, prevState As CheckState, state As CheckState)
            MyBase.New(node)
            Me.PrevState = prevState
            Me.State = state
        End Sub
        Public ReadOnly Property PrevState As CheckState
        Public Property State As CheckState
        Public Property CanCheck As Boolean = True
    End Class
    Public Delegate Sub CheckNodeEventHandler(sender As Object, e As CheckNodeEventArgs)

    Public Class NodeChangedEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, changeType As NodeChangeTypeEnum)
            MyBase.New(node)
            Me.ChangeType = changeType
        End Sub
        Public ReadOnly Property ChangeType As NodeChangeTypeEnum
    End Class
    Public Delegate Sub NodeChangedEventHandler(sender As Object, e As NodeChangedEventArgs)

    Public Class CellValueChangedEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, column As TreeListColumn, value As Object)
            MyBase.New(node)
            Me.Column = column
            Me.Value = value
        End Sub
        Public ReadOnly Property Column As TreeListColumn
        Public Property Value As Object
    End Class
    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)

    Public Class AfterDragNodeEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, oldParent As TreeListNode)
            MyBase.New(node)
            Me.OldParent = oldParent
        End Sub
        Public ReadOnly Property OldParent As TreeListNode
    End Class
    Public Delegate Sub AfterDragNodeEventHandler(sender As Object, e As AfterDragNodeEventArgs)

    Public Class CalcNodeDragImageIndexEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, ptClient As Point, dragArgs As DragEventArgs, imageIndex As Integer)
            MyBase.New(node)
            Me.PtClient = ptClient
            Me.DragArgs = dragArgs
            Me.ImageIndex = imageIndex
        End Sub
        Public ReadOnly Property PtClient As Point
        Public ReadOnly Property DragArgs As DragEventArgs
        Public Property ImageIndex As Integer
    End Class
    Public Delegate Sub CalcNodeDragImageIndexEventHandler(sender As Object, e As CalcNodeDragImageIndexEventArgs)

    ''' <summary>Arguments of the events that draw a part of the tree list themselves.</summary>
    Public Class CustomDrawEventArgs
        Inherits EventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, appearance As AppearanceObject)
            Me.Graphics = graphics
            Me.Bounds = bounds
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property Graphics As Graphics
        ''' <summary>The painting surface (drawing calls go straight to the Graphics).</summary>
        Public ReadOnly Property Cache As Graphics
            Get
                ' Cache hands back the same Graphics in this stub, unlike DevExpress, where Cache
                ' is a GraphicsCache that wraps the Graphics, so code written against the real
                ' class that calls GraphicsCache members on it will not compile here.
                Return Graphics
            End Get
        End Property
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Appearance As AppearanceObject
        Public Property Handled As Boolean
    End Class

    Public Class CustomDrawNodeCellEventArgs
        Inherits CustomDrawEventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, appearance As AppearanceObject, node As TreeListNode, column As TreeListColumn, cellValue As Object, cellText As String, editViewInfo As Object)
            MyBase.New(graphics, bounds, appearance)
            Me.Node = node
            Me.Column = column
            Me.CellValue = cellValue
            Me.CellText = cellText
            ' EditViewInfo is kept as a plain Object in this stub, unlike DevExpress, where the
            ' property is typed as the editor's BaseEditViewInfo, so handlers must cast it
            ' themselves.
            Me.EditViewInfo = editViewInfo
        End Sub
        Public ReadOnly Property Node As TreeListNode
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property CellValue As Object
        Public Property CellText As String
        ''' <summary>What the cell's editor paints (a CheckEditViewInfo for check columns).</summary>
        Public ReadOnly Property EditViewInfo As Object
    End Class
    Public Delegate Sub CustomDrawNodeCellEventHandler(sender As Object, e As CustomDrawNodeCellEventArgs)

    Public Class CustomDrawNodeCheckBoxEventArgs
        Inherits CustomDrawEventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, appearance As AppearanceObject, node As TreeListNode)
            MyBase.New(graphics, bounds, appearance)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As TreeListNode
    End Class
    Public Delegate Sub CustomDrawNodeCheckBoxEventHandler(sender As Object, e As CustomDrawNodeCheckBoxEventArgs)

    Public Class CustomDrawColumnHeaderEventArgs
        Inherits CustomDrawEventArgs
        Public Sub New(graphics As Graphics, info As ViewInfo.ColumnInfo, appearance As AppearanceObject)
            MyBase.New(graphics, info.Bounds, appearance)
            ObjectArgs = info
            Column = info.Column
        End Sub
        ''' <summary>The header's ColumnInfo; handlers may change its CaptionRect before the default drawing.</summary>
        Public ReadOnly Property ObjectArgs As Object
        Public ReadOnly Property Column As TreeListColumn
    End Class
    Public Delegate Sub CustomDrawColumnHeaderEventHandler(sender As Object, e As CustomDrawColumnHeaderEventArgs)

    Public Class GetCustomNodeCellStyleEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, column As TreeListColumn, appearance As AppearanceObject)
            MyBase.New(node)
            Me.Column = column
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property Appearance As AppearanceObject
    End Class
    Public Delegate Sub GetCustomNodeCellStyleEventHandler(sender As Object, e As GetCustomNodeCellStyleEventArgs)

    Public Class GetCustomNodeCellEditEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, column As TreeListColumn, repositoryItem As DevExpress.XtraEditors.Repository.RepositoryItem)
            MyBase.New(node)
            Me.Column = column
            Me.RepositoryItem = repositoryItem
        End Sub
        Public ReadOnly Property Column As TreeListColumn
        Public Property RepositoryItem As DevExpress.XtraEditors.Repository.RepositoryItem
    End Class
    Public Delegate Sub GetCustomNodeCellEditEventHandler(sender As Object, e As GetCustomNodeCellEditEventArgs)

    Public Class GetPreviewTextEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode)
            MyBase.New(node)
        End Sub
        Public Property PreviewText As String = ""
    End Class
    Public Delegate Sub GetPreviewTextEventHandler(sender As Object, e As GetPreviewTextEventArgs)

    Public Class GetSelectImageEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, imageIndex As Integer, focusedNode As Boolean)
            MyBase.New(node)
            NodeImageIndex = imageIndex
            Me.FocusedNode = focusedNode
        End Sub
        Public Property NodeImageIndex As Integer
        Public ReadOnly Property FocusedNode As Boolean
    End Class
    Public Delegate Sub GetSelectImageEventHandler(sender As Object, e As GetSelectImageEventArgs)

    Public Class GetStateImageEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, imageIndex As Integer)
            MyBase.New(node)
            NodeImageIndex = imageIndex
        End Sub
        Public Property NodeImageIndex As Integer
    End Class
    Public Delegate Sub GetStateImageEventHandler(sender As Object, e As GetStateImageEventArgs)

    Public Class CompareNodeValuesEventArgs
        Inherits EventArgs
        Public Sub New(node1 As TreeListNode, node2 As TreeListNode, value1 As Object, value2 As Object, column As TreeListColumn, sortOrder As SortOrder, result As Integer)
            Me.Node1 = node1
            Me.Node2 = node2
            NodeValue1 = value1
            NodeValue2 = value2
            Me.Column = column
            Me.SortOrder = sortOrder
            Me.Result = result
        End Sub
        Public ReadOnly Property Node1 As TreeListNode
        Public ReadOnly Property Node2 As TreeListNode
        Public ReadOnly Property NodeValue1 As Object
        Public ReadOnly Property NodeValue2 As Object
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property SortOrder As SortOrder
        ''' <summary>Below zero puts Node1 first, above zero Node2.</summary>
        Public Property Result As Integer
    End Class

    Public Class CustomColumnSortEventArgs
        Inherits CompareNodeValuesEventArgs
        Public Sub New(node1 As TreeListNode, node2 As TreeListNode, value1 As Object, value2 As Object, column As TreeListColumn, sortOrder As SortOrder, result As Integer)
            MyBase.New(node1, node2, value1, value2, column, sortOrder, result)
        End Sub
    End Class
    Public Delegate Sub CustomColumnSortEventHandler(sender As Object, e As CustomColumnSortEventArgs)

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Sub New(menu As DevExpress.Utils.Menu.DXPopupMenu, point As Point, hitInfo As TreeListHitInfo)
            Me.Menu = menu
            Me.Point = point
            Me.HitInfo = hitInfo
        End Sub
        Public Property Menu As DevExpress.Utils.Menu.DXPopupMenu
        Public ReadOnly Property Point As Point
        Public ReadOnly Property HitInfo As TreeListHitInfo
        Public Property Allow As Boolean = True
    End Class
    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)

    Public Class RowClickEventArgs
        Inherits MouseEventArgs
        Public Sub New(e As MouseEventArgs, hitInfo As TreeListHitInfo)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Me.HitInfo = hitInfo
        End Sub
        Public ReadOnly Property HitInfo As TreeListHitInfo
        Public ReadOnly Property Node As TreeListNode
            Get
                Return HitInfo.Node
            End Get
        End Property
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub RowClickEventHandler(sender As Object, e As RowClickEventArgs)

    Public Class RowCellClickEventArgs
        Inherits RowClickEventArgs
        Public Sub New(e As MouseEventArgs, hitInfo As TreeListHitInfo)
            MyBase.New(e, hitInfo)
        End Sub
        Public ReadOnly Property Column As TreeListColumn
            Get
                Return HitInfo.Column
            End Get
        End Property
    End Class
    Public Delegate Sub RowCellClickEventHandler(sender As Object, e As RowCellClickEventArgs)

End Namespace
