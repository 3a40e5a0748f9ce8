Imports EGIS.ShapeFileLib
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraCharts
Imports Northwoods.Go
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraEditors
Imports System.Management
Imports MessageBox = DevExpress.XtraEditors.XtraMessageBox
Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

End Class
