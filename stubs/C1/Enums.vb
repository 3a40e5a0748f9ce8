' Stand-in for the enumerations of ComponentOne C1FlexGrid (namespace C1.Win.C1FlexGrid) that the
' program uses. Alignment and check numbers run in the same order as the Classic grid's own
' settings, so values stored through either enum read back alike.

Namespace C1.Win.C1FlexGrid

    Public Enum TextAlignEnum
        LeftTop = 0
        LeftCenter = 1
        LeftBottom = 2
        CenterTop = 3
        CenterCenter = 4
        CenterBottom = 5
        RightTop = 6
        RightCenter = 7
        RightBottom = 8
        GeneralTop = 9
        GeneralCenter = 10
        GeneralBottom = 11
    End Enum

    Public Enum ImageAlignEnum
        LeftTop = 0
        LeftCenter = 1
        LeftBottom = 2
        CenterTop = 3
        CenterCenter = 4
        CenterBottom = 5
        RightTop = 6
        RightCenter = 7
        RightBottom = 8
    End Enum

    Public Enum CheckEnum
        None = 0
        Checked = 1
        Unchecked = 2
        Grayed = 3
        TSChecked = 4
        TSUnchecked = 5
        TSGrayed = 6
    End Enum

    Public Enum HighLightEnum
        Never = 0
        Always = 1
        WithFocus = 2
    End Enum

    Public Enum FocusRectEnum
        None = 0
        Light = 1
        Heavy = 2
    End Enum

    Public Enum DrawModeEnum
        Normal = 0
        OwnerDraw = 1
    End Enum

    <Flags>
    Public Enum DrawCellFlags
        Background = 1
        Border = 2
        Content = 4
        All = 7
    End Enum

    <Flags>
    Public Enum ClearFlags
        Content = 1
        Style = 2
        UserData = 4
        All = 7
    End Enum

    Public Enum AllowDraggingEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
    End Enum

    Public Enum AllowMergingEnum
        None = 0
        Free = 1
        RestrictRows = 2
        RestrictCols = 3
        RestrictAll = 4
        FixedOnly = 5
        Spill = 6
        Nodes = 7
    End Enum

    Public Enum AllowResizingEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
    End Enum

    Public Enum AllowSortingEnum
        None = 0
        Free = 1
    End Enum

    <Flags>
    Public Enum AutoSizeFlags
        None = 0
        IgnoreHidden = 1
        SameSize = 2
    End Enum

    <Flags>
    Public Enum EditFlags
        None = 0
        AutoSearch = 1
        CycleOnDoubleClick = 2
        MultiCheck = 4
        UseNumericEditor = 8
        EditOnRequest = 16
        ExitOnLeftRightKeys = 32
        DelayedCommit = 64
        AllowEnter = 128
        AllowTab = 256
    End Enum

    <Flags>
    Public Enum FileFlags
        None = 0
        IncludeFixedCells = 1
    End Enum

    Public Enum DragModeEnum
        Manual = 0
        Automatic = 1
    End Enum

    ''' <summary>
    ''' The library's hit-test types also cover parts such as check boxes and edit buttons; this
    ''' stub offers only these five kinds.
    ''' </summary>
    Public Enum HitTestTypeEnum
        None = 0
        Cell = 1
        ColumnHeader = 2
        RowHeader = 3
        TopLeftCell = 4
    End Enum

    <Flags>
    Public Enum ScrollFlags
        None = 0
        AlwaysVisible = 1
        DelayedScroll = 2
        ScrollByRowColumn = 4
    End Enum

    Public Enum ShowButtonsEnum
        Never = 0
        WhenEditing = 1
        Always = 2
        Column = 3
        AlwaysCheckboxes = 4
        Free = 5
        Editor = 6
        UseExtendedSymbols = 7
    End Enum

    Public Enum ShowSortPositionEnum
        None = 0
        Never = 1
        Always = 2
    End Enum

    Public Enum ShowThemedHeadersEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
    End Enum

    <Flags>
    Public Enum TreeStyleFlags
        None = 0
        Lines = 1
        Symbols = 2
        Simple = 3
    End Enum

    Public Enum VisualStyle
        Custom = 0
        Office2010Silver = 1
    End Enum

End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls

    Public Enum BorderStyleEnum
        None = 0
        FixedSingle = 1
        Fixed3D = 2
        Light3D = 3
        Light = 4
    End Enum

End Namespace
