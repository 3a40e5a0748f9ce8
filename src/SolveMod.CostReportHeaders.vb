Partial Module SolveMod
    ''' <summary>
    ''' Column header (without units) of cost report parameter ParamID, as the cost report
    ''' parameter list holds it.
    ''' </summary>
    Private Function CostReportColumnHeaders(ByVal ParamID As Integer) As String
        Return ComponentData.CostReportOutputParams(ParamID).HeaderNoUnits
    End Function
End Module
