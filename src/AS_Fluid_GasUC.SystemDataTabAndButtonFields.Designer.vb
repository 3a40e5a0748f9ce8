Partial Class AS_Fluid_GasUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents LBL_Turbulent As System.Windows.Forms.Label
    Public WithEvents FRM_Transition As System.Windows.Forms.GroupBox
    Public WithEvents LBL_AtmosphericPressure As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents SSTab_SystemData As RENVEVIATabPage
    Public WithEvents SSTab As RENVEVIATab
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_EditFluids As System.Windows.Forms.Button
    Public WithEvents IML_Icons As System.Windows.Forms.ImageList
End Class
