Partial Class PumpSuggestForm
    Inherits System.Windows.Forms.Form

    Public WithEvents TXT_NPSHLow As TextBox
    Public WithEvents LBL_NPSHLow As Label
    Public WithEvents FRM_NPSH As GroupBox
    Public WithEvents TXT_BEPHigh As TextBox
    Public WithEvents TXT_BEPLow As TextBox
    Public WithEvents LBL_BEPHigh As Label
    Public WithEvents LBL_BEPLow As Label
    Public WithEvents FRM_BEP As GroupBox
    Public WithEvents TXT_HeadLow As TextBox
    Public WithEvents TXT_HeadHigh As TextBox
    Public WithEvents LBL_HeadLow As Label
    Public WithEvents LBL_HeadHigh As Label
    Public WithEvents FRM_Head As GroupBox
    Public WithEvents BTN_Default As Button
    Public WithEvents FRM_Criteria As GroupBox
    Public WithEvents BTN_Help As Button
    Public WithEvents BTN_Close As Button
    Public WithEvents CMB_InternetDatabase As RENVEVIAComboBox
    Public WithEvents OPT_SourceDBType_Internet As RadioButton
    Public WithEvents OPT_SourceDBType_AllAvailable As RadioButton
    Public WithEvents OPT_SourceDBType_AllConnected As RadioButton
    Public WithEvents BTN_SelectSourceDB As Button
    Public WithEvents OPT_SourceDBType_AvailableExternal As RadioButton
    Public WithEvents OPT_SourceDBType_LocalUserDB As RadioButton
    Public WithEvents OPT_SourceDBType_Other As RadioButton
    Public WithEvents LBL_SourceDBFileNameHeader As Label
    Public WithEvents LBL_SourceDBTitleHeader As Label
    Public WithEvents LBL_SourceDBTitle As Label
    Public WithEvents LBL_SourceDBFileName As Label
    Public WithEvents FRM_SourceDB As GroupBox
    Public WithEvents GRD_Pumps As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents OPT_Sort_BEPProximity As RadioButton
    Public WithEvents OPT_Sort_OPProximity As RadioButton
    Public WithEvents OPT_Sort_Alphabetically As RadioButton
    Public WithEvents FRM_Sort As GroupBox
    Public WithEvents LBL_DatabaseFile As Label
    Public WithEvents LBL_Database As Label
End Class
