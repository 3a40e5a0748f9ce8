<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_ParametricStudyUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LAYOUT_Control As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents TREE_Variables As DevExpress.XtraTreeList.TreeList
    Friend WithEvents LAYOUT_Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LAYOUT_Tree As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GRP_ParameterSettings As GroupBox
    Friend WithEvents TXT_TimeLimit As TextBox
    Friend WithEvents LBL_TimeLimit As Label
    Friend WithEvents GRP_StudySelection As GroupBox
    Friend WithEvents BTN_DeleteSelectedStudy As Button
    Friend WithEvents BTN_RenameStudy As Button
    Friend WithEvents BTN_NewStudy As Button
    Friend WithEvents CMB_SelectedStudy As ComboBox
    Friend WithEvents OPT_ModeRun As RadioButton
    Friend WithEvents OPT_ModeIgnore As RadioButton
    Friend WithEvents LAYOUT_StudySelection As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LAYOUT_ParameterSettings As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LBL_ParamParameter As Label
    Friend WithEvents CMB_ParamParameter As ComboBox
    Friend WithEvents LBL_ParamObjectIdentifier As Label
    Friend WithEvents CMB_ParamObjectIdentifier As ComboBox
    Friend WithEvents LBL_ParamType As Label
    Friend WithEvents TXT_ParamName As TextBox
    Friend WithEvents LBL_ParamName As Label
    Friend WithEvents CMB_ParamObjectType As ComboBox
    Friend WithEvents TXT_Count As TextBox
    Friend WithEvents LBL_Count As Label
    Friend WithEvents TXT_Stop As TextBox
    Friend WithEvents LBL_Stop As Label
    Friend WithEvents TXT_Start As TextBox
    Friend WithEvents LBL_Start As Label
    Friend WithEvents LBL_Distribution As Label
    Friend WithEvents CMB_Distribution As ComboBox
    Friend WithEvents CMB_ParamUnits As UnitComboBox
    Friend WithEvents CMB_TimeLimitUnits As UnitComboBox
    Friend WithEvents GRP_Distribution As GroupBox
    Friend WithEvents TXT_ParamAux2 As TextBox
    Friend WithEvents TXT_ParamAux1 As TextBox
    Friend WithEvents LBL_ParamAux2 As Label
    Friend WithEvents LBL_ParamAux1 As Label
    Friend WithEvents LAYOUT_Distribution As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MNU_AddIndependent As ContextMenuStrip
    Friend WithEvents TSI_AddIndependentGroup As ToolStripMenuItem
    Friend WithEvents BTN_DuplicateSelectedStudy As Button
    Friend WithEvents TS_TreeToolstrip As ToolStrip
    Friend WithEvents LAYOUT_Toolstrip As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TSB_NewIndependent As ToolStripButton
    Friend WithEvents TSB_NewGroup As ToolStripButton
    Friend WithEvents TSB_NewDependent As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TSB_Duplicate As ToolStripButton
    Friend WithEvents TSB_Delete As ToolStripButton
    Friend WithEvents TSB_DeleteAll As ToolStripButton
    Friend WithEvents TXT_DistributionControlValue As TextBox
    Friend WithEvents LBL_DistributionControlValue As Label
    Friend WithEvents LBL_Values As Label
    Friend WithEvents LBL_ValueList As Label
    Friend WithEvents PIC_ObjUndefined As PictureBox
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents PIC_GeneralHelp As PictureBox
    Friend WithEvents PIC_ToolbarHelp As PictureBox
    Friend WithEvents LAY_ParamHelp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents LBL_RunsRequired As Label
    Friend WithEvents LAY_NumberRuns As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents OPT_Min As RadioButton
    Friend WithEvents OPT_Max As RadioButton
    Friend WithEvents PNL_GeneralCaution As Panel
    Friend WithEvents LAY_GeneralCaution As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PIC_GeneralCaution As PictureBox
    Friend WithEvents LBL_GeneralCaution As Label
    Friend WithEvents PIC_GeneralCautionHelp As PictureBox
    Friend WithEvents LBL_AuxNote As Label

    Private ReadOnly _paramManager As Parametric.Manager
    Private _treeData As List(Of AS_ParametricStudyUC.ParameterDataViewItem)
    Private _loadingStudy As Boolean
    Private _loadingTree As Boolean
    Private _focusChanging As Boolean
    Private _focusedItem As AS_ParametricStudyUC.ParameterDataViewItem
    Private _focusedIndependentCollection As Parametric.ParamIndependentCollection
    Private _focusedIndependent As Parametric.ParamIndependent
    Private _focusedDependent As Parametric.ParamDependent
    Private _apiParamObjComboEnumItems As Dictionary(Of AFTAPIParameters.APIParamObj, AS_ParametricStudyUC.ComboEnumItem)
    Private _paramParameterComboEnumItems As Dictionary(Of Integer, AS_ParametricStudyUC.ComboEnumItem)
    Private _distributionComboEnumItems As Dictionary(Of Parametric.Distribution.Distributions, AS_ParametricStudyUC.ComboEnumItem)
    Private _paramObjectIdentifier As Dictionary(Of Integer, AS_ParametricStudyUC.IndexNamePair)
    Private _dragNote As Label

    Private Const ROOT_ID As Integer = -99
    Private Const INDEPENDENT_ID As Integer = -1
    Private Const DEPENDENT_ID As Integer = -2
End Class
