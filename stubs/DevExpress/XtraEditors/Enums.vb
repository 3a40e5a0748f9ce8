' Stand-in for the enumerations of DevExpress.XtraEditors, DevExpress.XtraEditors.Controls,
' DevExpress.XtraEditors.Repository, and DevExpress.XtraTab that the program uses.

Namespace DevExpress.XtraEditors

    ''' <summary>Where an image sits relative to a control's text.</summary>
    Public Enum ImageAlignToText
        None = 0
        LeftTop
        LeftCenter
        LeftBottom
        RightTop
        RightCenter
        RightBottom
        TopLeft
        TopCenter
        TopRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    ''' <summary>Where an image sits inside a button.</summary>
    Public Enum ImageLocation
        [Default] = 0
        TopCenter
        TopLeft
        TopRight
        MiddleCenter
        MiddleLeft
        MiddleRight
        BottomCenter
        BottomLeft
        BottomRight
    End Enum

    Public Enum LabelAutoSizeMode
        [Default] = 0
        None
        Horizontal
        Vertical
    End Enum

    Public Enum LabelLineOrientation
        [Default] = 0
        Horizontal
        Vertical
    End Enum

    Public Enum Alignment
        [Default] = 0
        Near
        Center
        Far
    End Enum

    Public Enum PopupCloseMode
        Normal = 0
        Immediate
        Cancel
        ButtonClick
        CloseUpKey
    End Enum

    Public Enum PopupWidthMode
        [Default] = 0
        ContentWidth
        UseEditorWidth
    End Enum

    Public Enum SplitCollapsePanel
        None = 0
        Panel1
        Panel2
    End Enum

    Public Enum SplitFixedPanel
        None = 0
        Panel1
        Panel2
    End Enum

    Public Enum SvgImageSizeMode
        Clip = 0
        Stretch
        Zoom
        Squeeze
    End Enum

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default] = 0
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum

    ''' <summary>The predefined kinds of an editor button; Glyph shows the button's own image.</summary>
    Public Enum ButtonPredefines
        Glyph = 0
        Ellipsis
        Delete
        Close
        Right
        Left
        Up
        Down
        OK
        Plus
        Minus
        Undo
        Redo
        Search
        Clear
        Separator
        DropDown
        Combo
    End Enum

    Public Enum TextEditStyles
        Standard = 0
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Enum CheckBoxStyle
        [Default] = 0
        CheckBox
        CheckBox3DSunken
        Radio
        Custom
        SvgCheckBox1
        SvgToggle1
    End Enum

    Public Enum CheckStyles
        Standard = 0
        Radio
        UnCheck
        Empty
        Style1
    End Enum

    Public Enum StyleIndeterminate
        Grayed = 0
        Checked
        Unchecked
    End Enum

    Public Enum BestFitMode
        None = 0
        BestFit
        BestFitResizePopup
    End Enum

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Enum ScrollThumbStyle
        Rectangle = 0
        ArrowDownRight
        ArrowUpLeft
    End Enum

End Namespace

Namespace DevExpress.XtraTab

    ''' <summary>Which side of a tab control the page headers are on.</summary>
    Public Enum TabHeaderLocation
        Top = 0
        Bottom
        Left
        Right
    End Enum

    Public Enum TabOrientation
        [Default] = 0
        Horizontal
        Vertical
    End Enum

    <Flags>
    Public Enum TabButtons
        None = 0
        Prev = 1
        [Next] = 2
        Close = 4
        [Default] = 8
    End Enum

    Public Enum TabButtonShowMode
        [Default] = 0
        Always
        WhenNeeded
        Never
    End Enum

End Namespace
