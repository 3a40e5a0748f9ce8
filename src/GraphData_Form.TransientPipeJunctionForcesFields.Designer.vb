Imports RENVEVIA.NET.Controls
Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form


    Friend WithEvents pnl_Gradeline As System.Windows.Forms.Panel
    Friend WithEvents pnl_Solutions As System.Windows.Forms.Panel
    Friend WithEvents pnl_XTS As System.Windows.Forms.Panel
    Friend WithEvents pnl_Slurry As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents pnl_TransientPipe As System.Windows.Forms.Panel
    Friend WithEvents tl_TransientPipe As RENVEVIATableLayout
    Public WithEvents lbl_TransientPipeDesignAlerts As System.Windows.Forms.Label
    Public WithEvents cmb_TransientPipeParameters As RENVEVIAComboBox
    Public WithEvents lbl_TransientPipeParameterY1 As RENVEVIATableLayoutLabelWithButton
    Public WithEvents CHK_TransientPipeDesignAlerts As System.Windows.Forms.CheckBox
    Public WithEvents pnl_TransientPipeSelect As System.Windows.Forms.Panel
    Friend WithEvents pnl_TransientPipeSelectBtns As System.Windows.Forms.Panel
    Public WithEvents lbl_TransientPipeSelect As System.Windows.Forms.Label
    Friend WithEvents pnl_TransientPipeSelected As System.Windows.Forms.Panel
    Public WithEvents lbl_TransientPipePipeStation As System.Windows.Forms.Panel
    Public WithEvents lbl_TransientPipeTimeFrame As System.Windows.Forms.Label
    Public WithEvents pnl_TransientPipeTimes As System.Windows.Forms.Panel
    Friend WithEvents pnl_TransientJunction As System.Windows.Forms.Panel
    Friend WithEvents tl_TransientJunctions As RENVEVIATableLayout
    Public WithEvents lbl_TransientJunctionsDesignAlerts As System.Windows.Forms.Label
    Public WithEvents cmb_TransientJunctionsParameter As RENVEVIAComboBox
    Public WithEvents lbl_TransientJunctionsParameterY1 As RENVEVIATableLayoutLabelWithButton
    Public WithEvents lbl_TransientJunctionsTimeFrame As System.Windows.Forms.Label
    Public WithEvents chk_TransientJunctionsDesignAlerts As System.Windows.Forms.CheckBox
    Public WithEvents pnl_TransientJunctionsSelect As System.Windows.Forms.Panel
    Friend WithEvents pnl_TransientJunctionsBtns As System.Windows.Forms.Panel
    Friend WithEvents pnl_TransientJunctionsSelected As System.Windows.Forms.Panel
    Public WithEvents pnl_TransientJunctionsTimeAuto As System.Windows.Forms.Panel
    Friend WithEvents pnl_ForcesAll As System.Windows.Forms.Panel
    Friend WithEvents tl_Forces As RENVEVIATableLayout
    Public WithEvents lbl_ForcesTimeFrame As System.Windows.Forms.Label
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents pnl_ForceSelected As System.Windows.Forms.Panel
    Public WithEvents chklst_Forces As RENVEVIACheckedListBox
    Public WithEvents pnl_Forces As System.Windows.Forms.Panel
    Public WithEvents lbl_ForcesSets As System.Windows.Forms.Label
    Friend WithEvents pnl_ForcesBtns As System.Windows.Forms.Panel
    Public WithEvents btn_ForcesInvert As System.Windows.Forms.Button
    Public WithEvents btn_ForcesNone As System.Windows.Forms.Button
    Public WithEvents btn_ForcesAll As System.Windows.Forms.Button
    Public WithEvents btn_ForcesDetails As System.Windows.Forms.Button
    Friend WithEvents pnl_ForceWarningsList As System.Windows.Forms.Panel
    Friend WithEvents pnl_ForcesWarnings As System.Windows.Forms.Panel
    Public WithEvents lbl_ForcesWarningsHeader As System.Windows.Forms.Label
    Public WithEvents lbl_ForcesComponents As System.Windows.Forms.Label
    Friend WithEvents pnl_ForceComponentsChk As System.Windows.Forms.Panel
    Public WithEvents lbl_PVSNeglectPressure As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnl_TransientPipeY1 As System.Windows.Forms.Panel
    Friend WithEvents pnl_TransientPipeY2 As System.Windows.Forms.Panel
    Public WithEvents cmb_TransientPipeParametersY2 As RENVEVIAComboBox
    Public WithEvents cmb_TransientPipeYUnitsY2 As UnitComboBox
    Friend WithEvents RenveviaTableLayout1 As RENVEVIATableLayout
    Friend WithEvents pnl_TransientJctY2 As System.Windows.Forms.Panel
    Public WithEvents cmb_TransientJunctionsParameterY2 As RENVEVIAComboBox
    Public WithEvents cmb_TransientJunctionsY2Units As UnitComboBox
    Friend WithEvents pnl_TransientJctY1 As System.Windows.Forms.Panel
End Class
