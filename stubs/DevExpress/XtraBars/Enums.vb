' Stand-in for the enumerations of DevExpress.XtraBars and its sub-namespaces (Docking,
' Docking2010, Navigation, Ribbon) that the program sets or compares.

Namespace DevExpress.XtraBars

    Public Enum BarItemPaintStyle
        Standard = 0
        Caption = 1
        CaptionInMenu = 2
        CaptionGlyph = 3
    End Enum

    Public Enum BarItemVisibility
        Always = 0
        Never = 1
        OnlyInCustomizing = 2
        OnlyInRuntime = 3
    End Enum

    Public Enum BarItemLinkAlignment
        [Default] = 0
        Left = 1
        Right = 2
        Far = 3
    End Enum

    Public Enum BarButtonStyle
        [Default] = 0
        Check = 1
        DropDown = 2
        CheckDropDown = 3
    End Enum

    Public Enum BarDockStyle
        None = 0
        Left = 1
        Top = 2
        Right = 3
        Bottom = 4
        Standalone = 5
    End Enum

    <Flags>
    Public Enum BarCanDockStyle
        None = 0
        Floating = 1
        Left = 2
        Top = 4
        Right = 8
        Bottom = 16
        Standalone = 32
        All = 63
    End Enum

    <Flags>
    Public Enum BarLinkUserDefines
        None = 0
        Caption = 1
        PaintStyle = 2
        Width = 4
    End Enum

    Public Enum BarStaticItemSize
        None = 0
        Content = 1
        Spring = 2
    End Enum

    Public Enum BarAutoPopupMode
        [Default] = 0
        All = 1
        OnlyMenu = 2
        None = 3
    End Enum

    Public Enum BarItemImageToTextAlignment
        None = 0
        BeforeText = 1
        AfterText = 2
    End Enum

End Namespace

Namespace DevExpress.XtraBars.Docking

    Public Enum DockingStyle
        [Float] = 0
        Top = 1
        Bottom = 2
        Left = 3
        Right = 4
        Fill = 5
    End Enum

    Public Enum DockVisibility
        Visible = 0
        Hidden = 1
        AutoHide = 2
    End Enum

End Namespace

Namespace DevExpress.XtraBars.Docking.Helpers

    Public Enum ResizeDirection
        All = 0
        NoGrip = 1
    End Enum

End Namespace

Namespace DevExpress.XtraBars.Docking2010

    Public Enum ButtonStyle
        PushButton = 0
        CheckButton = 1
    End Enum

End Namespace

Namespace DevExpress.XtraBars.Docking2010.Views

    Public Enum DocumentActivationScope
        AllDocuments = 0
        ActiveTabbedPane = 1
    End Enum

    Public Enum FloatingDocumentContainer
        [Default] = 0
        SingleDocument = 1
        DocumentsHost = 2
    End Enum

End Namespace

Namespace DevExpress.XtraBars.Navigation

    Public Enum ElementStyle
        Group = 0
        Item = 1
    End Enum

    Public Enum ScrollBarMode
        [Default] = 0
        Auto = 1
        Hidden = 2
        Touch = 3
    End Enum

    Public Enum AnimationType
        [Default] = 0
        None = 1
        Office2016 = 2
        Simple = 3
    End Enum

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Public Enum BackstageViewPaintStyle
        [Default] = 0
        Skin = 1
        Flat = 2
    End Enum

End Namespace
