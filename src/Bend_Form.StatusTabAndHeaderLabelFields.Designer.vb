Partial Class Bend_Form
  Inherits System.Windows.Forms.Form

  Public WithEvents TAB_Notes As RENVEVIATabPage
  Public WithEvents LST_Undefined As RENVEVIAListBox
  Public WithEvents LBL_Undefined As System.Windows.Forms.Label
  Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
  Public WithEvents TAB_Status As RENVEVIATabPage
  Public WithEvents TAB_Specs As RENVEVIATab
  Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
  Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
  Public WithEvents LBL_SameAs As System.Windows.Forms.Label
  Public WithEvents LBL_Name As System.Windows.Forms.Label
  Public WithEvents LBL_CustomList As System.Windows.Forms.Label
End Class
