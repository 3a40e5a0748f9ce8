Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents btn_SelectGridPair_None As System.Windows.Forms.Button
    Public WithEvents btn_SelectGridPair_All As System.Windows.Forms.Button
    Public WithEvents chk_ForcesComponentsMomentum As System.Windows.Forms.CheckBox
    Public WithEvents chk_ForcesComponentsFriction As System.Windows.Forms.CheckBox
    Public WithEvents btn_ForcesComponentsDefault As System.Windows.Forms.Button
    Public WithEvents btn_ForcesComponentsIncludeFrictionHelp As System.Windows.Forms.Button
    Public WithEvents lst_ForceWarnings As CodeBase.RENVEVIAListBox
    Public WithEvents btn_ForcesWarningHelp As System.Windows.Forms.Button
    Public WithEvents GRD_ForcesGraphData As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents lbl_ForcesXUnits As System.Windows.Forms.Label
    Public WithEvents lbl_ForcesYUnits As System.Windows.Forms.Label
    Public WithEvents tab_Forces As DevExpress.XtraTab.XtraTabPage
    Public WithEvents tab_Specs As DevExpress.XtraTab.XtraTabControl
End Class
