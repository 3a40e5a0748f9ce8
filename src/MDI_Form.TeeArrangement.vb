Partial Class MDI_Form
    ''' <summary>
    ''' True when at least one detailed Tee/Wye (loss type 1) set to automatic or synchronised
    ''' arrangement has a pipe arrangement that could not be matched to the Workspace layout.
    ''' </summary>
    Friend ReadOnly Property isJJproblem() As Boolean
        Get
            For i As Integer = 1 To MaxJctIndex
                If JctObj(i).JctType = JunctionTypeEnum.TEE_AND_WYE Then
                    With JctObj(i).JTeeWye
                        If .LossType = 1 AndAlso (.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or .DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange) AndAlso Not .AutoArrangementCongruent Then
                            Return True
                        End If
                    End With
                End If
            Next
            Return False
        End Get
    End Property
End Class
