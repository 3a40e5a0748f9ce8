' Declares the form's control fields, each WithEvents, so any Handles-clause methods on this class
' follow whichever control a field currently holds.
Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Private, unlike the fields below, so only code inside this class can reach the tooltip.
    ''' </summary>
    Private WithEvents tt_GraphDat As ToolTip
    Public WithEvents lbl_ProfileXUnits As Label
    ''' <summary>
    ''' Public WithEvents fields can be replaced from outside; assigning a new control moves
    ''' Handles-clause handlers to it.
    ''' </summary>
    Public WithEvents pnl_ForceGrid As Panel
    Public WithEvents lbl_PvSShowIndividualPumpCurves As Label
    Public WithEvents lbl_PvSGenerationMethod As Label
    Public WithEvents lbl_PvSValveStateChanges As Label
    Public WithEvents lbl_PvSControlValves As Label
    Public WithEvents pnl_PvSPumpsDDLeft As Panel
    Public WithEvents lbl_PvSPumps As Label
    Public WithEvents lbl_PvSFlowRange As Label
    Public WithEvents cmb_ProfileParameters As RENVEVIAComboBox
    Public WithEvents chklst_ProfilePipes As RENVEVIACheckedListBox
    Public WithEvents GRD_ProfilePipes As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents chklst_GradelinePipes As RENVEVIACheckedListBox
    Public WithEvents GRD_GradelinePipes As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents chklst_SolutionsParameters As RENVEVIACheckedListBox
    Public WithEvents chklst_SolutionsComponents As RENVEVIACheckedListBox
    Public WithEvents grd_SolutionsComponents As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents chk_ProfileSteadyState As CheckBox
End Class
