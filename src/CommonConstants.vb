''' <summary>
''' Constants shared by the solution-control grids and the solver.
''' </summary>
Friend NotInheritable Class CommonConstants

    Private Sub New()
    End Sub

    ''' <summary>Columns of the advanced-parameters grid: Parameter, Use Default, Value.</summary>
    Friend Const GRD_PARAM_NAME_COL As Integer = 0
    Friend Const GRD_USE_DEFAULT_COL As Integer = 1
    Friend Const GRD_PARAM_VALUE_COL As Integer = 2

    ''' <summary>Ends of a pipe as indices of JctIndexAtPipeEnd (1 and 2).</summary>
    Public Enum PipeEndEnum
        PipeEndJ = 1
        PipeEndK = 2
    End Enum

    ''' <summary>
    ''' Pump control states (PumpCtrlState): up to 3 the pump runs on its curve, 4 and up it
    ''' controls flow, 5 and up it controls pressure. CheckOff is a pump shut by its check valve.
    ''' </summary>
    Public Enum PumpCtrlStatus
        CheckOff = 1
    End Enum

End Class
