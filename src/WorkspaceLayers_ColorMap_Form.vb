' Lays out a user control for a color map: the top value label and nine numbered value labels,
' combo boxes for a parameter and its units, four data-type radio buttons, a parameter grid,
' warning and info pictures and a tooltip controller. Private fields hold a color map object, a
' layer number, a parameter group and ID, and integer and boolean state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class WorkspaceLayers_ColorMap_Form
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LBL_MaxValue As Label
    Friend WithEvents LBL_Value1 As Label
    Friend WithEvents LBL_Value2 As Label
    Friend WithEvents LBL_Value3 As Label
    Friend WithEvents LBL_Value4 As Label
    Friend WithEvents LBL_Value5 As Label
    Friend WithEvents LBL_Value6 As Label
    Friend WithEvents LBL_Value7 As Label
    Friend WithEvents LBL_Value9 As Label
    Friend WithEvents LBL_Value8 As Label
    Friend WithEvents lbl_ParameterUnits As Label
    ''' <summary>
    ''' WithEvents lets methods bind to this control's events with Handles clauses.
    ''' </summary>
    Friend WithEvents CMB_AnimParameter As RENVEVIAComboBox
    Friend WithEvents LBL_Parameter As Label
    Friend WithEvents CMB_ParameterUnits As UnitComboBox
    Friend WithEvents FRM_Data As GroupBox
    Friend WithEvents OPT_DataType_Minimum As RadioButton
    Friend WithEvents OPT_DataType_Maximum As RadioButton
    Friend WithEvents OPT_DataType_Relative As RadioButton
    Friend WithEvents OPT_DataType_Absolute As RadioButton
    Friend WithEvents PNL_AnimSettings As Panel
    Friend WithEvents FRM_Parameter As Panel
    Friend WithEvents PIC_AnimOutputWarning As PictureBox
    Friend WithEvents LBL_PipesCannotAnimate As Label
    Friend WithEvents PIC_PipesCannotAnimateInfo As PictureBox
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Label2 As Label
    Friend WithEvents LBL_SelectedParam As Label
    Friend WithEvents GRD_AvailableParameters As RENVEVIAGrid

    ''' <summary>
    ''' Until assigned, these integer fields read as 0 and LoadFlag as False.
    ''' </summary>
    Private RefreshCheckBox As Integer
    Private CheckedByUser As Integer
    Private ActiveColor As Integer

    Private ResetDBFlag As Integer
    Private LoadFlag As Boolean
    Private LocalColorMapInfo As Graphics.ColorMapInfo
    Private LayerID As Integer

    ''' <summary>
    ''' Until assigned, this holds the enum value 0, whether or not a member has that value.
    ''' </summary>
    Private OriginalGroup As ComponentData.OutputParamGroupEnum
    Private CurrentParamID As Integer

End Class
