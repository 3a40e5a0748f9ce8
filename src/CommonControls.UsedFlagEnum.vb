' Adds a private enumeration to the partial CommonControls module, so only code inside that module
' can use it.
Imports Arrow.AdoC
Imports Arrow.DataAcquisitionModule
Imports Arrow.C1GridSupport
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Controls
Imports EpanetClass
Imports EpanetClass32
Imports DevExpress.Spreadsheet

Partial Module CommonControls

    ''' <summary>
    ''' With no explicit values the members count up from 0 in order, so usedflagNo is 0 and
    ''' usedflagNotValid is 3.
    ''' </summary>
    Private Enum usedflagEnum
        usedflagNo
        usedflagYes
        usedflagOtherHeader
        usedflagNotValid
    End Enum

End Module
