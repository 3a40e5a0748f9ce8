' Stand-in for the enumerations of DevExpress.XtraTreeList (tree list view options, hit-test
' areas, drag and drop modes) and of DevExpress.XtraGrid that tree list columns use.

Namespace DevExpress.XtraTreeList

    ''' <summary>Which focus frame the tree list draws; the code combines the values with Or.</summary>
    <Flags>
    Public Enum DrawFocusRectStyle
        None = 0
        CellFocus = 1
        RowFocus = 2
        RowFullFocus = 4
    End Enum

    ''' <summary>The area of the tree list a point falls on.</summary>
    Public Enum HitInfoType
        None = 0
        Cell
        Column
        Button
        NodeCheckBox
        StateImage
        SelectImage
        Row
        Empty
        ColumnPanel
    End Enum

    ''' <summary>How tree lines are drawn.</summary>
    Public Enum LineStyle
        None = 0
        Percent50
        Solid
        Dark
        Light
    End Enum

    ''' <summary>When a cell's editor buttons show.</summary>
    Public Enum ShowButtonModeEnum
        [Default] = 0
        ShowAlways
        ShowForFocusedRow
        ShowForFocusedCell
        ShowOnlyInEditor
        ShowForExpanded
    End Enum

    Public Enum DragNodesMode
        None = 0
        [Single]
        Multiple
    End Enum

    Public Enum DropNodesMode
        [Default] = 0
        Standard
        Advanced
        FullDrop
    End Enum

    Public Enum RowImagesShowMode
        [Default] = 0
        InIndent
        InStateColumn
    End Enum

    ''' <summary>The check box of a level or node: as the tree's default, a check box, a radio button or none.</summary>
    Public Enum NodeCheckBoxStyle
        [Default] = 0
        Check
        Radio
        None
    End Enum

    Public Enum DefaultNodeCheckBoxStyle
        [Default] = 0
        Check
        Radio
    End Enum

    Public Enum TreeListViewStyle
        [Default] = 0
        TreeList
        TreeView
    End Enum

    Public Enum ShowFilterPanelMode
        [Default] = 0
        ShowAlways
        Never
    End Enum

    ''' <summary>What changed on a node (NodeChanged).</summary>
    Public Enum NodeChangeTypeEnum
        Add = 0
        Remove
        Expanded
        CheckedState
        Tag
        ImageIndex
        SelectImageIndex
        StateImageIndex
        HasChildren
        ParentNode
        MoveNode
        User1
    End Enum

End Namespace

Namespace DevExpress.XtraGrid

    ''' <summary>How a column sorts: by value, by display text or through the CustomColumnSort event.</summary>
    Public Enum ColumnSortMode
        [Default] = 0
        Value
        DisplayText
        Custom
    End Enum

    Public Enum ColumnFilterMode
        Value = 0
        DisplayText
    End Enum

End Namespace
