Partial Class Pipe_Cls
    ''' <summary>
    ''' Pipe output parameter IDs (indexes into ComponentData.PipeOutputParams) that the solver
    ''' names, as numbered by the cases of GetPipeOutputVars: 17 delta p, 18 delta p friction.
    ''' </summary>
    Public Enum PipeOutputParams
        dP = 17
        dPFrict = 18
    End Enum
End Class
