Partial Class Tank_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform

    Public WithEvents OPT_DepthType_Depth As System.Windows.Forms.RadioButton

    Public WithEvents OPT_DepthType_Elevation As System.Windows.Forms.RadioButton

    Public WithEvents TXT_TankBottom As System.Windows.Forms.TextBox

    Public WithEvents CMB_TankBottomUnits As CodeBase.UnitComboBox

    Public WithEvents LBL_TankHeight As System.Windows.Forms.Label

    Public WithEvents FRM_Polytropic As System.Windows.Forms.GroupBox

    Public WithEvents TXT_SurfacePressure As System.Windows.Forms.TextBox

    Public WithEvents CMB_MinPressureUnits As CodeBase.UnitComboBox

    Public WithEvents CMB_SurfacePressureUnits As CodeBase.UnitComboBox

    Public WithEvents TXT_MinPressure As System.Windows.Forms.TextBox

    Public WithEvents CHK_MinPressure As System.Windows.Forms.CheckBox

    Public WithEvents CMB_MaxPressureUnits As CodeBase.UnitComboBox

    Public WithEvents TXT_MaxPressure As System.Windows.Forms.TextBox

    Public WithEvents CHK_MaxPressure As System.Windows.Forms.CheckBox

    Public WithEvents TXT_Polytropic As System.Windows.Forms.TextBox

    Public WithEvents LBL_Polytropic As System.Windows.Forms.Label

    Public WithEvents LBL_SurfacePressure As System.Windows.Forms.Label

    Public WithEvents FRM_ReservoirModel As System.Windows.Forms.GroupBox

    Public WithEvents OPT_ReservoirModel_FiniteClosed As System.Windows.Forms.RadioButton

    Public WithEvents OPT_ReservoirModel_FiniteOpen As System.Windows.Forms.RadioButton

    Public WithEvents OPT_ReservoirModel_InfiniteReservoir As System.Windows.Forms.RadioButton

    Public WithEvents FRM_InitialState As System.Windows.Forms.GroupBox

    Public WithEvents LBL_TankBottom As System.Windows.Forms.Label

    Public WithEvents CHK_BalanceReservoirEnergy As System.Windows.Forms.CheckBox

    Public WithEvents LBL_LiquidElevation As System.Windows.Forms.Label

    Friend WithEvents FRM_PipeDepth As System.Windows.Forms.Panel

    Friend WithEvents BTN_PipeDetails As System.Windows.Forms.Button

    Public WithEvents TXT_PipeDepth As System.Windows.Forms.TextBox

    Public WithEvents CMB_DepthUnits As CodeBase.UnitComboBox

    Friend WithEvents FRM_LiquidElevation As System.Windows.Forms.Panel

    Public WithEvents CMB_LiquidElevationUnits As CodeBase.UnitComboBox

    Public WithEvents TXT_LiquidElevation As System.Windows.Forms.TextBox

    Friend WithEvents FRM_TankHeight As System.Windows.Forms.Panel

    Public WithEvents TXT_TankHeight As System.Windows.Forms.TextBox

    Public WithEvents CMB_TankHeightUnits As CodeBase.UnitComboBox

    Friend WithEvents IMG_ReservoirDiagram As System.Windows.Forms.PictureBox

    Public WithEvents TAB_TankModel As CodeBase.RENVEVIATabPage

    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel

    Public WithEvents CHK_BalanceTankConcentration As System.Windows.Forms.CheckBox

    Public WithEvents FRM_TankConditions As System.Windows.Forms.GroupBox

    Public WithEvents CMB_TankPressureUnits As CodeBase.UnitComboBox

    Public WithEvents TXT_TankPressure As System.Windows.Forms.TextBox

    Public WithEvents TXT_TankTemperature As System.Windows.Forms.TextBox

    Public WithEvents CMB_TankTemperatureUnits As CodeBase.UnitComboBox

    Public WithEvents CMB_TankFluid As CodeBase.RENVEVIAComboBox

    Public WithEvents LBL_TankPressure As System.Windows.Forms.Label

    Public WithEvents LBL_TankTemperature As System.Windows.Forms.Label

    Public WithEvents LBL_TankFluid As System.Windows.Forms.Label

    Public WithEvents CHK_BalanceTankEnergy As System.Windows.Forms.CheckBox

    Public WithEvents TAB_Specs As CodeBase.RENVEVIATab

    Friend WithEvents OPT_HeatType_Enthalpy As System.Windows.Forms.RadioButton

    Friend WithEvents OPT_HeatType_Temperature As System.Windows.Forms.RadioButton

    Friend WithEvents LBL_VariableTankArea_Units_Caption As System.Windows.Forms.Label

    Friend WithEvents FRM_ThermodynamicProcess As System.Windows.Forms.GroupBox

End Class
