''' <summary>
''' Common base of junction components that take part in transient runs. It holds no data of its
''' own; Pump derives from it through PumpCommon.
''' </summary>
Friend Class rrTransientComponent

    Friend Sub New()
    End Sub

End Class
