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

    ''' <summary>
    ''' Thresholds of PumpCtrlState: from FlowStates up a pump controls flow, from PressureStates
    ''' up it controls a pressure (the solver tests &gt;= 4 and &gt;= 5).
    ''' </summary>
    Friend Enum PumpCtrlStates
        FlowStates = 4
        PressureStates = 5
    End Enum

End Module
