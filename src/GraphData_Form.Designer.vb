Partial Class GraphData_Form
   Inherits System.Windows.Forms.Form

   Public WithEvents txt_TransientJunctionsStartTime As System.Windows.Forms.TextBox
   Public WithEvents pnl_TransientJunctionsTimeFrame As System.Windows.Forms.Panel
   Public WithEvents btn_TransientJunctionsRemoveJunction As System.Windows.Forms.Button
   Public WithEvents lst_TransientJunctions As RENVEVIAListBox
   Public WithEvents lst_TransientJunctionsSelect As RENVEVIAListBox
   Public WithEvents btn_TransientJunctionsAddJunction As System.Windows.Forms.Button
   Public WithEvents btn_TransientJunctionsClearJunctions As System.Windows.Forms.Button
   Public WithEvents cmb_TransientJunctionsXUnits As UnitComboBox
   Public WithEvents cmb_TransientJunctionsYUnits As UnitComboBox
   Public WithEvents lbl_TransientJunctionsXUnits As System.Windows.Forms.Label
   Public WithEvents lbl_TransientJunctionsParameterY2 As System.Windows.Forms.Label
   Public WithEvents tab_TransientJct As DevExpress.XtraTab.XtraTabPage
   Public WithEvents chk_ProfileDesignAlerts As System.Windows.Forms.CheckBox
   Public WithEvents cmb_ProfileYUnits As UnitComboBox
   Public WithEvents cmb_ProfileXUnits As UnitComboBox
   Public WithEvents btn_ProfilePipesSelectList_Workspace As System.Windows.Forms.Button
   Public WithEvents btn_ProfilePipesSelectList_Invert As System.Windows.Forms.Button
   Public WithEvents btn_ProfilePipesSelectList_None As System.Windows.Forms.Button
   Public WithEvents btn_ProfilePipesSelectList_All As System.Windows.Forms.Button
   Public WithEvents btn_ProfilePipesSelectList_Special As System.Windows.Forms.Button
   Public WithEvents lbl_ProfileParameterY2 As System.Windows.Forms.Label
   Public WithEvents tab_Profile As DevExpress.XtraTab.XtraTabPage
   Public WithEvents chk_GradelineSteadyState As System.Windows.Forms.CheckBox
   Public WithEvents chklst_GradelineParameters As RENVEVIACheckedListBox
   Public WithEvents btn_GradelineSelectList_Workspace As System.Windows.Forms.Button
   Public WithEvents btn_GradelineSelectList_Invert As System.Windows.Forms.Button
   Public WithEvents btn_GradelineSelectList_Special As System.Windows.Forms.Button
   Public WithEvents btn_GradelineSelectList_All As System.Windows.Forms.Button
   Public WithEvents btn_GradelineSelectList_None As System.Windows.Forms.Button
   Public WithEvents cmb_GradelineXUnits As UnitComboBox
   Public WithEvents cmb_GradelineYUnits As UnitComboBox
   Public WithEvents lbl_GradelineXUnits As System.Windows.Forms.Label
   Public WithEvents lbl_GradelineYUnits As System.Windows.Forms.Label
   Public WithEvents tab_Gradeline As DevExpress.XtraTab.XtraTabPage
   Public WithEvents btn_SolutionsComponentsSelectListSelected_Special As System.Windows.Forms.Button
   Public WithEvents btn_SolutionsComponentsSelectListSelected_All As System.Windows.Forms.Button
   Public WithEvents btn_SolutionsComponentsSelectListSelected_None As System.Windows.Forms.Button
   Public WithEvents btn_SolutionsComponentsSelectListSelected_Invert As System.Windows.Forms.Button
   Public WithEvents btn_SolutionsComponentsSelectListSelected_Workspace As System.Windows.Forms.Button
   Public WithEvents cmb_SolutionsXUnits As UnitComboBox
   Public WithEvents cmb_SolutionsYUnits As UnitComboBox
   Public WithEvents lbl_SolutionsXUnits As System.Windows.Forms.Label
   Public WithEvents lbl_SolutionsYUnits As System.Windows.Forms.Label
   Public WithEvents tab_Solutions As DevExpress.XtraTab.XtraTabPage
End Class
