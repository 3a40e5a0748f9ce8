''' <summary>
''' Base of the Pump junction: a transient component, and the home of the pump control-type enum
''' used when control settings are copied between pumps.
''' </summary>
Friend Class PumpCommon
    Inherits rrTransientComponent

    ''' <summary>
    ''' Control applied to a pump. CTLnone (0) is no control, the same value as
    ''' PumpCtrlTypeEnum.PumpCtrlTypeNone that Pump.ControlType holds.
    ''' </summary>
    Friend Enum jctpumpControlTypeEnum
        CTLnone = 0
    End Enum

    Friend Sub New()
        MyBase.New()
    End Sub

End Class
