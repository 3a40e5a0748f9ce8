' Stand-in for the enumerations of ComponentOne C1FlexGridClassic (namespace
' C1.Win.C1FlexGrid.Classic). Members without the flex prefix are the other spellings the program
' writes; each has the number of the setting it means.

Namespace C1.Win.C1FlexGrid.Classic

    ''' <summary>
    ''' Only the settings the program uses are named here; the Classic grid's own enum also has
    ''' settings at the skipped numbers, such as text style at 1, which this stub has no member for.
    ''' </summary>
    Public Enum CellPropertySettings
        flexcpText = 0
        flexcpAlignment = 2
        flexcpPicture = 3
        flexcpPictureAlignment = 4
        flexcpChecked = 5
        flexcpBackColor = 6
        flexcpForeColor = 7
        flexcpFont = 10
        flexcpFontBold = 13
        flexcpFontItalic = 14
        flexcpValue = 18
        flexcpData = 20
        flexcpLeft = 22
        flexcpTop = 23
        flexcpWidth = 24
        flexcpHeight = 25
        ' The cell's own data, as flexcpData.
        Custom = 20
        BackColor = 6
        ForeColor = 7
    End Enum

    Public Enum AlignmentSettings
        flexAlignLeftTop = 0
        flexAlignLeftCenter = 1
        flexAlignLeftBottom = 2
        flexAlignCenterTop = 3
        flexAlignCenterCenter = 4
        flexAlignCenterBottom = 5
        flexAlignRightTop = 6
        flexAlignRightCenter = 7
        flexAlignRightBottom = 8
        flexAlignGeneral = 9
    End Enum

    Public Enum CellCheckedSettings
        flexNoCheckbox = 0
        flexChecked = 1
        flexUnchecked = 2
        flexGrayed = 3
        flexTSChecked = 4
        flexTSUnchecked = 5
        flexTSGrayed = 6
        NoCheckbox = 0
        Checked = 1
        Unchecked = 2
    End Enum

    Public Enum PictureAlignmentSettings
        flexPicAlignLeftTop = 0
        flexPicAlignLeftCenter = 1
        flexPicAlignLeftBottom = 2
        flexPicAlignCenterTop = 3
        flexPicAlignCenterCenter = 4
        flexPicAlignCenterBottom = 5
        flexPicAlignRightTop = 6
        flexPicAlignRightCenter = 7
        flexPicAlignRightBottom = 8
    End Enum

    Public Enum EditableSettings
        flexEDNone = 0
        flexEDKbd = 1
        flexEDKbdMouse = 2
    End Enum

    Public Enum OutlineBarSettings
        flexOutlineBarNone = 0
        flexOutlineBarComplete = 1
        flexOutlineBarSimple = 2
        flexOutlineBarSymbols = 3
        None = 0
        Simple = 2
    End Enum

    Public Enum AllowUserResizeSettings
        flexResizeNone = 0
        flexResizeColumns = 1
        flexResizeRows = 2
        flexResizeBoth = 3
        None = 0
        Both = 3
    End Enum

    Public Enum ExplorerBarSettings
        flexExNone = 0
        flexExSort = 1
        flexExMove = 2
        flexExSortAndMove = 3
        flexExSortShow = 5
        None = 0
        SortShow = 5
    End Enum

    Public Enum MergeSettings
        flexMergeNever = 0
        flexMergeFree = 1
        flexMergeRestrictRows = 2
        flexMergeRestrictColumns = 3
        flexMergeRestrictAll = 4
        flexMergeFixedOnly = 5
        flexMergeSpill = 6
        flexMergeOutline = 7
    End Enum

    Public Enum GridStyleSettings
        flexGridNone = 0
        flexGridFlat = 1
        flexGridInset = 2
        flexGridRaised = 3
        flexGridFlatHorz = 4
    End Enum

    Public Enum SelModeSettings
        flexSelectionFree = 0
        flexSelectionByRow = 1
        flexSelectionByColumn = 2
        flexSelectionListBox = 3
    End Enum

    Public Enum ClearWhatSettings
        flexClearEverything = 0
        flexClearText = 1
        flexClearFormatting = 2
        flexClearData = 3
    End Enum

    Public Enum ClearWhereSettings
        flexClearEverywhere = 0
        flexClearScrollable = 1
        flexClearSelection = 2
    End Enum

    Public Enum TabBehaviorSettings
        flexTabControls = 0
        flexTabCells = 1
        NextCell = 1
    End Enum

    Public Enum RedrawSettings
        flexRDNone = 0
        flexRDDirect = 1
        flexRDBuffered = 2
    End Enum

    Public Enum AutoSizeSettings
        flexAutoSizeColWidth = 0
        flexAutoSizeRowHeight = 1
        clAutoSizeByContents = 2
    End Enum

    Public Enum SortSettings
        flexSortNone = 0
        flexSortStringNoCaseAscending = 5
    End Enum

    Public Enum TextStyleSettings
        flexTextFlat = 0
        flexTextInsetLight = 3
    End Enum

End Namespace
