Option Strict Off
Option Explicit On

Partial Friend Class ControlValve

    ''' <summary>
    ''' The valve's K factor. The solver kinds return the K the solver holds for the parent
    ''' junction (JctConstant slot 0, set with the junction losses); the input kinds return the
    ''' entered K when the loss is given as a K factor, and otherwise the solver's K as well.
    ''' </summary>
    Friend ReadOnly Property KLValue(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    If LossType = LossOpt.Kfac Then Return FullOpenLoss
            End Select
            If SolveMod.JctConstant Is Nothing OrElse ParentJctIndex > SolveMod.JctConstant.GetUpperBound(0) Then Return 0
            Return SolveMod.JctConstant(ParentJctIndex, 0)
        End Get
    End Property

End Class
