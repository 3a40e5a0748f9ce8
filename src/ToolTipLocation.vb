''' <summary>
''' Where a tooltip is placed; Auto, listed first, is the default 0.
''' </summary>
Public Enum ToolTipLocation
    Auto
    MousePointer
    CustomScreen
    CustomClient
End Enum
