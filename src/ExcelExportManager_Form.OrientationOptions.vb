Partial Friend Class ExcelExportManager_Form

    ''' <summary>
    ''' Layout of an export row, read from the export type column (grdExportObjsColOrientation).
    ''' Primary layouts carry one parameter and secondary layouts every parameter; horizontal
    ''' layouts cover one object and vertical layouts every object. The values follow the export
    ''' types 0 to 3 held in that column; DetermineEndCell tests 4 and 5 as plain numbers.
    ''' </summary>
    Friend Enum OrientationOptions
        HorizontalPrimary = 0
        VerticalPrimary = 1
        HorizontalSecondary = 2
        VerticalSecondary = 3
    End Enum

End Class
