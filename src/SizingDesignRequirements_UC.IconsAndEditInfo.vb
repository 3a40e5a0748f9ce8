' Declares the event-bound controls for the design requirement tabs, grids, buttons and display
' options, and fills the optimization button image collection with four parameter icons.
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.DXErrorProvider
Imports MathNet.Numerics
Imports MathNet.Numerics.RootFinding
Imports SharedCode.HelperFunctions
Imports SharedCode.MathNet.MathNetFunc
Imports MathNet.Numerics.LinearAlgebra
Partial Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses, and Public
    ''' lets code outside this class reach them.
    ''' </summary>
    Public WithEvents TBS_DesignRequirementType As TabControl
    Public WithEvents GRD_DesignReqApplication As RENVEVIAGrid
    Public WithEvents BTN_DuplicateDR As Button
    Public WithEvents BTN_DeleteAllDR As Button
    Public WithEvents BTN_DeleteDR As Button
    Public WithEvents BTN_NewDR As Button
    Public WithEvents GRD_DesignRequirements As RENVEVIAGrid
    Public WithEvents BTN_RenameDR As Button
    Public WithEvents OPT_DisplayDRApplication_All As RadioButton
    Public WithEvents OPT_DisplayDRApplication_Selected As RadioButton
    Public WithEvents LBL_ShownDRCount As Label
    Public WithEvents OPT_DisplayDRApplication_CollapseAll As RadioButton

    ''' <summary>
    ''' The images are appended in call order, so pipe, pump, control valve and general junction get
    ''' indexes 0 to 3; a caller that picks an icon by index depends on this order.
    ''' </summary>
    Private Sub SetOptButtonIconImages()
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_PipeParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_PumpParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_ControlValveParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_GeneralJunctionParameters)
    End Sub
#Region "Member Variables/Properties"
    Private Sub LoadDesignReqEditInfo(ByRef LocalEnableFlag As Boolean, ByRef LocalTabName As String)

    End Sub

#End Region

End Class
