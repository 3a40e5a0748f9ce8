Partial Class CurveFit_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents TVW_PumpConfigs As TreeView
    Public WithEvents TXT_ConfigName As TextBox
    Public WithEvents LBL_ConfigName As Label
    Public WithEvents LBL_RPM As Label
    Public WithEvents LBL_ImpellerDia As Label
    Public WithEvents FRM_Optional As GroupBox
    Public WithEvents TXT_Name As TextBox
    Public WithEvents CHK_ConstantSolidProps As CheckBox
    Public WithEvents TXT_SolidDensity As TextBox
    Public WithEvents TXT_SolidSpecificHeat As TextBox
    Public WithEvents TXT_SolidConductivity As TextBox
    Public WithEvents TXT_SolidName As TextBox
    Public WithEvents LBL_PropNote As Label
    Public WithEvents LBL_SolidDensity As Label
    Public WithEvents LBL_SolidSpecifiHeat As Label
    Public WithEvents LBL_SolidConductivity As Label
    Public WithEvents LBL_SolidName As Label
    Public WithEvents LBL_SolidTempUnits As Label
    Public WithEvents FRM_SolidConstants As GroupBox
    Public WithEvents LBL_Name As Label
    Public WithEvents LBL_ConfigurationStatus As Label
    Public WithEvents LBL_PumpConfigurations As Label
End Class
