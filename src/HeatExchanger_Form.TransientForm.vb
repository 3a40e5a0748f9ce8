Partial Friend Class HeatExchanger_Form

    ''' <summary>
    ''' The heat exchanger being edited, for the shared transient code.
    ''' </summary>
    Private ReadOnly Property iCommonJunctionTransientform_cFormJCTObj As JunctionCommon Implements iCommonJunctionTransientform.cFormJCTObj
        Get
            Return cFormJCTObj
        End Get
    End Property

    Private ReadOnly Property iCommonJunctionTransientform_cLBL_ConnectedPipe_Upstream As Label Implements iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property

End Class
