''' <summary>
''' Records used when reporting changes made to a model.
''' </summary>
Friend Module ReportingVariables

    ''' <summary>
    ''' One line of a model change report. The Excel change import keeps a list of them.
    ''' </summary>
    Friend Class ModelChangeReportLine
    End Class

End Module
