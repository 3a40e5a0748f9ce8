Partial Friend Class PipeFittingLoss

    ''' <summary>
    ''' True when loss row Index takes its loss from the shared loss item its loss index points to
    ''' in AddLossMgr, as CalcTotalK does for every category but the special one. Special rows,
    ''' rows without a loss index and an index outside 1 to the count give False.
    ''' </summary>
    Friend ReadOnly Property LossIncludeAsID(ByVal Index As Integer) As Boolean
        Get
            If Index > 0 And Index <= mvarNumAddLosses Then
                LossIncludeAsID = mvarCategory(Index) <> FittingLossItem.addlossCatEnum.addlossCatSpecial And mvarLossIndex(Index) > 0
            End If
        End Get
    End Property

End Class
