Option Strict On
Partial Friend Class TransEvent_UC

    ''' <summary>
    ''' The panel edits an event, not a junction, so there is no junction object.
    ''' </summary>
    Friend ReadOnly Property cFormJCTObj As JunctionCommon Implements Junction_Mod.iCommonJunctionTransientform.cFormJCTObj
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Like the other members this panel does not show, a new label that is never added here.
    ''' </summary>
    Friend ReadOnly Property cLBL_ConnectedPipe_Upstream As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream
        Get
            Return New Label
        End Get
    End Property

End Class
