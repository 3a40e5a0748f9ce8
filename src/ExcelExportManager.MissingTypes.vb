' Stands in for the enumerations that the program's code names as ExcelExportManager.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Class ExcelExportManager
    ''' <summary>Used in BatchManager_Form.vb.</summary>
    Public Enum BatchExportEnum
        None
        Sheets
        Workbooks
    End Enum
    ''' <summary>Used in ExcelExportManager_Form.SetInitialInfo.vb.</summary>
    Public Enum FileLocationEnum
        xlNewWorkbook
        xlExistingWorkBook
        xlExistingInstance
    End Enum
    ''' <summary>Used in ExcelExportManager_Form.SaveLoadExportItems.vb.</summary>
    Public Enum FileLocationTypeEnum
        NewWorkbook
        PreviouslySaved
        CurrentlyOpen
    End Enum
End Class
