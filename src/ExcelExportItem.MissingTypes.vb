' Stands in for the enumerations that the program's code names as ExcelExportItem.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class ExcelExportItem
    ''' <summary>Used in ExcelExportManager.TransientExport.vb, ExcelExportManager_Form.ParameterAndGraphLists.vb.</summary>
    Public Enum ExportTypeEnum
        exporttypeOneObjectOneParameter
        exporttypeAllObjectsOneParameter
        exporttypeOneObjectAllParameters
        exporttypeAllObjectsAllParameters
        ExportGraph
    End Enum
End Class
