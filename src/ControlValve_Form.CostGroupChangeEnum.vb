' Declares a private three-member enumeration nested in ControlValve_Form.
Option Strict Off

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraBars

Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform


#Region "Data"

    ''' <summary>
    ''' Members get the default Integer values 0, 1 and 2 in declaration order, so reordering them
    ''' changes their numeric values.
    ''' </summary>
    Private Enum CstGrpChngEnum
        CstGrpChngNoChange
        CstGrpChngToNewGroup
        CstGrpChngToNone
    End Enum

#End Region

End Class
