Partial Class CurveFit_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents PNL_PumpConfigs As System.Windows.Forms.Panel
    Friend WithEvents PNL_FluidProps As System.Windows.Forms.Panel
    Friend WithEvents PNL_SolidProps As System.Windows.Forms.Panel
    Friend WithEvents PNL_PumpConfigType As System.Windows.Forms.Panel
    Friend WithEvents PNL_CurveData As System.Windows.Forms.Panel
    Public WithEvents CMB_ImpellerDiaUnits As UnitComboBox
    Public WithEvents CMB_CurveOrder As RENVEVIAComboBox
    Public WithEvents CMB_D50_Units As UnitComboBox
    Public WithEvents CMB_PressEnthUnits As UnitComboBox
    Public WithEvents CMB_RefEnthalpyUnits As UnitComboBox
    Public WithEvents CMB_MaterialDensityUnits As UnitComboBox
    Public WithEvents CMB_PressDensityUnits As UnitComboBox
    Public WithEvents CMB_ImpellerDia As RENVEVIAComboBox
    Public WithEvents CMB_RPM As RENVEVIAComboBox
    Public WithEvents CMB_SolidDensityUnits As UnitComboBox
    Public WithEvents CMB_SolidSpecificHeatUnits As UnitComboBox
    Public WithEvents CMB_SolidConductivityUnits As UnitComboBox
    Public WithEvents CMB_SolidTemperatureUnits As UnitComboBox
    Friend WithEvents PNL_OKCancelHelp As System.Windows.Forms.Panel
    Public WithEvents GRA_Curve_0 As RENVEVIAGraph
    Friend WithEvents PNL_Graph_0_Controls As System.Windows.Forms.Panel
    Friend WithEvents BTN_CustomGraph_0 As System.Windows.Forms.Button
    Friend WithEvents BTN_PrintGraph_0 As System.Windows.Forms.Button
    Friend WithEvents BTN_UpdateGraph_0 As System.Windows.Forms.Button
    Friend WithEvents TXT_MaxX_0 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_MaxX_0 As System.Windows.Forms.Label
    Friend WithEvents PNL_CurveFit As System.Windows.Forms.Panel
    Friend WithEvents PNL_RawDataTop As System.Windows.Forms.Panel
    Friend WithEvents PNL_Equation As System.Windows.Forms.Panel
    Public WithEvents GRA_Curve_1 As RENVEVIAGraph
    Friend WithEvents PNL_Graph_1_Controls As System.Windows.Forms.Panel
    Friend WithEvents BTN_CustomGraph_1 As System.Windows.Forms.Button
    Friend WithEvents BTN_PrintGraph_1 As System.Windows.Forms.Button
    Friend WithEvents BTN_UpdateGraph_1 As System.Windows.Forms.Button
    Friend WithEvents TXT_MaxX_1 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_MaxX_1 As System.Windows.Forms.Label
    Public WithEvents GRA_Curve_2 As RENVEVIAGraph
    Friend WithEvents PNL_Graph_2_Controls As System.Windows.Forms.Panel
    Friend WithEvents BTN_CustomGraph_2 As System.Windows.Forms.Button
    Friend WithEvents BTN_PrintGraph_2 As System.Windows.Forms.Button
    Friend WithEvents BTN_UpdateGraph_2 As System.Windows.Forms.Button
    Friend WithEvents TXT_MaxX_2 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_MaxX_2 As System.Windows.Forms.Label
    Public WithEvents GRA_Curve_3 As RENVEVIAGraph
    Friend WithEvents PNL_Graph_3_Controls As System.Windows.Forms.Panel
    Friend WithEvents BTN_CustomGraph_3 As System.Windows.Forms.Button
    Friend WithEvents BTN_PrintGraph_3 As System.Windows.Forms.Button
    Friend WithEvents BTN_UpdateGraph_3 As System.Windows.Forms.Button
    Friend WithEvents TXT_MaxX_3 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_MaxX_3 As System.Windows.Forms.Label
    Public WithEvents GRA_Curve_4 As RENVEVIAGraph
    Friend WithEvents PNL_Graph_4_Controls As System.Windows.Forms.Panel

End Class
