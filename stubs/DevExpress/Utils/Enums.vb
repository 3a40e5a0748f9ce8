' Stand-in for the enumerations of DevExpress.Utils (and its Win, Animation and Layout parts),
' DevExpress.LookAndFeel and DevExpress.Data that the program names.

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum HorzAlignment
        [Default] = 0
        Near = 1
        Center = 2
        Far = 3
    End Enum

    Public Enum VertAlignment
        [Default] = 0
        Top = 1
        Center = 2
        Bottom = 3
    End Enum

    Public Enum WordWrap
        [Default] = 0
        Wrap = 1
        NoWrap = 2
    End Enum

    Public Enum Trimming
        [Default] = 0
        None = 1
        Character = 2
        Word = 3
        EllipsisCharacter = 4
        EllipsisWord = 5
        EllipsisPath = 6
    End Enum

    Public Enum HKeyPrefix
        [Default] = 0
        None = 1
        Show = 2
        Hide = 3
    End Enum

    Public Enum ToolTipAnchor
        [Default] = 0
        [Object] = 1
        Cursor = 2
    End Enum

    Public Enum ToolTipType
        [Default] = 0
        Standard = 1
        SuperTip = 2
        Flyout = 3
    End Enum

    Public Enum ToolTipLocation
        [Default] = 0
        BottomLeft = 1
        BottomCenter = 2
        BottomRight = 3
        TopLeft = 4
        TopCenter = 5
        TopRight = 6
        LeftTop = 7
        LeftCenter = 8
        LeftBottom = 9
        RightTop = 10
        RightCenter = 11
        RightBottom = 12
    End Enum

    Public Enum ToolTipImageAlignment
        [Default] = 0
        Near = 1
        Far = 2
    End Enum

    Public Enum BeakPanelBeakLocation
        [Default] = 0
        Auto = 1
        Left = 2
        Top = 3
        Right = 4
        Bottom = 5
        Center = 6
    End Enum

    Public Enum GroupElementLocation
        [Default] = 0
        BeforeText = 1
        AfterText = 2
        BeforeImage = 3
        AfterImage = 4
    End Enum

    Public Enum FormatType
        None = 0
        Numeric = 1
        DateTime = 2
        Custom = 3
    End Enum
End Namespace

Namespace DevExpress.Utils.Win
    Public Enum PopupToolWindowAnchor
        Manual = 0
        Left = 1
        Top = 2
        Right = 3
        Bottom = 4
        TopLeft = 5
        TopRight = 6
        BottomLeft = 7
        BottomRight = 8
        Center = 9
        BottomCenter = 10
    End Enum

    Public Enum PopupToolWindowAnimation
        None = 0
        Slide = 1
        Fade = 2
    End Enum
End Namespace

Namespace DevExpress.Utils.Animation
    Public Enum WaitingAnimatorType
        [Default] = 0
        Ring = 1
        Line = 2
        Bar = 3
    End Enum
End Namespace

Namespace DevExpress.Utils.Layout
    Public Enum TablePanelEntityStyle
        Absolute = 0
        Relative = 1
        AutoSize = 2
    End Enum
End Namespace

Namespace DevExpress.LookAndFeel
    Public Enum LookAndFeelStyle
        Flat = 0
        UltraFlat = 1
        Style3D = 2
        Office2003 = 3
        Skin = 4
    End Enum

    ''' <summary>
    ''' Here SkinStyle is an enum with fixed numbers; in DevExpress it is a class whose shared
    ''' members name the skins.
    ''' </summary>
    Public Enum SkinStyle
        DevExpress = 0
        Office2013 = 1
        Office2019Colorful = 2
        Office2019White = 3
        TheBezier = 4
        VisualStudio2013Light = 5
    End Enum
End Namespace

Namespace DevExpress.Data
    Public Enum ColumnSortOrder
        None = 0
        Ascending = 1
        Descending = 2
    End Enum
End Namespace
