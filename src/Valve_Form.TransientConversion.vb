Partial Friend Class Valve_Form

    ''' <summary>
    ''' A first-transient point given as percent of the steady-state loss, turned into an absolute
    ''' value: Y times the loss per percent (TransientFactor). X (time) is kept.
    ''' </summary>
    Private Function ReplaceFirstTransient(ByVal pt As PointF, ByVal TransientFactor As Single) As PointF
        Return New PointF(pt.X, pt.Y * TransientFactor)
    End Function

    ''' <summary>
    ''' The same conversion as ReplaceFirstTransient, for a second-transient point.
    ''' </summary>
    Private Function ReplaceSecondTransient(ByVal pt As PointF, ByVal TransientFactor As Single) As PointF
        Return New PointF(pt.X, pt.Y * TransientFactor)
    End Function

    ''' <summary>
    ''' A transient point given as a K factor, turned into a flow coefficient:
    ''' Cv = TransientFactor / Sqrt(K), where TransientFactor is the basis area times the Cv-to-K
    ''' constant. The flow coefficient is limited to FlowAreaQ1, which a K of zero or less also
    ''' gives. X (time) is kept.
    ''' </summary>
    Private Function ReplaceTransient(ByVal pt As PointF, ByVal FlowAreaQ1 As Single, ByVal TransientFactor As Single) As PointF
        If pt.Y <= 0 Then Return New PointF(pt.X, FlowAreaQ1)
        Return New PointF(pt.X, CSng(Math.Min(TransientFactor / Math.Sqrt(pt.Y), FlowAreaQ1)))
    End Function

End Class
