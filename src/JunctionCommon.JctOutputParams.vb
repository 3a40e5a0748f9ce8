Partial Class JunctionCommon
    ''' <summary>
    ''' Junction output parameter IDs (indexes into ComponentData.JctOutputParams) that the solver
    ''' names. Pstag is the junction pressure the loss table reads its units from (SolveMod.JunctionLossToGrid.vb,
    ''' parameter 6). The difference outputs have no stored number and no case in
    ''' GetJctOutputVars, so they are numbered past the 70 junction parameters.
    ''' </summary>
    Public Enum JctOutputParams
        Pstag = 6
        EtaDiff = 71
        Pdiff = 72
        svDiff = 73
        Tdiff = 74
        a_vDiff = 75
        Sigma_diff = 76
        VF_Diff = 77
    End Enum
End Class
