Partial Class ReliefValve_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents TAB_Notes As RENVEVIATabPage
    Friend WithEvents LBL_Undefined As Label
    Friend WithEvents _FRM_TabFolder_5 As Panel
    Friend WithEvents TAB_Status As RENVEVIATabPage
    Friend WithEvents LBL_ReadOnly As Label
    Friend WithEvents LBL_SameAs As Label
    Friend WithEvents LBL_Name As Label
    Friend WithEvents LBL_CustomList As Label
End Class
