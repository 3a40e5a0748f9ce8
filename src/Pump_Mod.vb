''' <summary>
''' Pump data shared by the pump junction and its four-quadrant data entry.
''' </summary>
Friend Module Pump_Mod

    ''' <summary>
    ''' Quality category by which four-quadrant pump data sets can be filtered. None means no
    ''' filter.
    ''' </summary>
    Friend Enum FourQuadQualityCategory
        None = 0
    End Enum

End Module
