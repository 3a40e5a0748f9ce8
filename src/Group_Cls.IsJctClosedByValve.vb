Partial Friend Class Group_Cls

    ''' <summary>
    ''' -1 when the junction at this index is closed by another junction (such as a closed valve
    ''' upstream), 0 otherwise: open, closed by a scenario, or set by flow.
    ''' </summary>
    Private Function IsJctClosedByValve(ByVal JctIndex As Integer) As Integer
        If GetStatusFromClosedBy(JctObj(JctIndex).JctClosedBy) = StatusClosedEnum.ClosedByJunction Then Return -1
        Return 0
    End Function
End Class
