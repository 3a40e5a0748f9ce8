Imports CodeBase.Junction_Mod
Imports CodeBase.GlobalDeclarations

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CheckValve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization

    'BTN buttons ---------------------------------------
    'CHK checkboxes ------------------------------------
    'CMB comboboxes ---------------------------------------------
    'FRM frames ---------------------------------------
    'GRD grids  ---------------------------------------
    'IMG image ----------------------------------
    'LBL labels or static text ---------------------------------------------
    'LST list boxes ---------------------------------------------
    'OPT option buttons  ---------------------------------------------
    'PIC pictures  ---------------------------------------------
    'TXT text boxes  ---------------------------------------------
    'TAB tabs

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public, unlike the Friend controls, so code outside this assembly can reach it. Its
    ''' per-control tip texts are separate from those of TTP_InputInvalid and TTController.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FRM_TransientTab_ClosingTransient As System.Windows.Forms.Panel
    Friend WithEvents TAB_ClosingTransient As RENVEVIATabPage
    Friend WithEvents TAB_TransientData As RENVEVIATab
    Friend WithEvents FRM_TransientData As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_ApplyTransient_Ignore As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_ApplyTransient As System.Windows.Forms.GroupBox
    Friend WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Friend WithEvents OPT_SpecialCondition_None As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_SpecialCondition As System.Windows.Forms.GroupBox
    Friend WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
    Friend WithEvents FRM_Display As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_InitialPressure_Head As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_InitialPressure_Pressure As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
    Friend WithEvents LBL_InitialPressure As System.Windows.Forms.Label
    Friend WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_DesignFactorJct As System.Windows.Forms.Label
    Friend WithEvents FRM_Design As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
    Friend WithEvents FRM_Icon As System.Windows.Forms.GroupBox
    Friend WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Friend WithEvents BTN_SetJctCost As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectConstraint_Invert As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectConstraint_All As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectConstraint_None As System.Windows.Forms.Button
    Friend WithEvents BTN_SizingSummary As System.Windows.Forms.Button
    Friend WithEvents BTN_Constraints As System.Windows.Forms.Button
    Friend WithEvents LBL_Constraints As System.Windows.Forms.Label
    Friend WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
    Friend WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The menu only appears on a control whose ContextMenuStrip property points to it. Its items
    ''' are separate fields, so each one can be enabled or hidden on its own.
    ''' </summary>
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRA_Curve As RENVEVIAGraph
    Friend WithEvents TXT_BaseArea As System.Windows.Forms.TextBox
    Friend WithEvents CHK_AllowReopen As System.Windows.Forms.CheckBox
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents mCvVsTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PNL_WithoutInertia As AFTPanel
    Friend WithEvents LBL_WithoutInertia As System.Windows.Forms.Label
    Friend WithEvents LBL_WithInertia As System.Windows.Forms.Label
    Friend WithEvents FRM_InertiaModel As System.Windows.Forms.GroupBox
    Friend WithEvents PNL_WithInertia As AFTPanel
    Friend WithEvents FRM_SwingCheck_Model As System.Windows.Forms.GroupBox
    Friend WithEvents PIC_CheckValveDiagram As System.Windows.Forms.PictureBox
    Friend WithEvents PIC_DynamicPerf As System.Windows.Forms.PictureBox
    Friend WithEvents FRM_PipeSlope As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A plain Windows Forms ComboBox, unlike the AFTComboBox and UnitComboBox fields, so only
    ''' ComboBox members are available through this field's type.
    ''' </summary>
    Friend WithEvents CMB_ValveOrientationAngle As System.Windows.Forms.ComboBox
    Friend WithEvents PIC_ValveOrientationAngle As System.Windows.Forms.PictureBox
    Friend WithEvents LBL_ThorleyReference As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BTN_EditTransGrid_OpeningTransient As AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_ClosingTransient As AFTButtonSplit
    Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' A second ToolTip instance with its own texts, delays and visibility, so hiding or changing
    ''' ToolTip1 does not affect these tips.
    ''' </summary>
    Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Private with no shown accessor, so only code in this class can read or set the usage mode.
    ''' </summary>
    Private mvarFormUsage As specwinUsageEnum

    ''' <summary>
    ''' Declared without New, so it is Nothing until assigned; any member access before then throws
    ''' NullReferenceException.
    ''' </summary>
    Friend FormJctObj As JunctionCommon

    ' Initially stores the user input for setting XD-type CUSTOM DATA.
    ' Stored in order to both verify cancelation and reset XD field.
    Dim OriginalCustomData As String

    ' Flag to close form when X or BTN_Cancel is clicked
    Dim CloseFormFlag As Boolean

    ' An integer that is used to alternate the color of the background
    ' color of a specific grid cell. This is called from an on focus 
    ' sub routine and flashed by a timer event
    Dim HighlightOn As Integer

    ''' <summary>
    ''' Dim at class level makes these fields Private, so only this class sees them, unlike the
    ''' Friend fields that other code in the assembly may read or set.
    ''' </summary>
    Dim LoadFlag As Boolean   ' Flag to indicate that we are currently loading rather then editing
    ''' <summary>
    ''' Friend, so code in the same assembly that still holds a reference to the form can read it
    ''' after the form has closed.
    ''' </summary>
    Friend Cancelled As Boolean     'Flagged True when user cancels edits

    'For jumping to this element's sibling
    Friend JumpToJctIndex As Integer
    ''' <summary>
    ''' Paired with JumpToJctIndex above. Both are plain Integers that read 0 until set, so an unset
    ''' index cannot be told apart from 0 by its type alone.
    ''' </summary>
    Friend JumpToPipeIndex As Integer

    Friend CurrentJctIndex As Integer         'Holds the Jct Index of this element.(for avoiding unnecessary saves on jump)

    'For use with the "was data changed" engine
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String  'Stores the output dependent SECTION of the BuildString.
    'This is used to determine if output has been
    'invalidated before jumping.

    ''' <summary>
    ''' Declared without New, so it is Nothing until assigned. TempRawDataOverwrite and
    ''' RawDataFileName likewise hold 0 and Nothing until set.
    ''' </summary>
    Friend TempRawDataObj As RawDataSet
    Friend TempRawDataOverwrite As Integer     'This stores the index of a previously saved model edition 
    'to overwrie when we jump to another element.
    Friend RawDataFileName As String
    Dim RowOnFocus As Integer               'For use with column formatting
    Dim ColOnFocus As Integer
    Dim RowOnFocusConst As Integer           'For use with column formatting for constants grid
    Dim ColOnFocusConst As Integer
    Dim ButtonFlashCount As Integer   'For use with the highlighters
    Dim NewGridComboIndex As Integer   'For setting combos.

    ''' <summary>
    ''' NumSaveDAIDs is kept apart from the array, so it must change whenever SaveDAIDs is resized;
    ''' a count larger than the array's length would index past its end.
    ''' </summary>
    Dim NumSaveDAIDs As Integer
    ''' <summary>
    ''' Declared with no bounds, so the array is Nothing until ReDim; when the count is 0, code
    ''' reading it cannot assume it has been allocated.
    ''' </summary>
    Dim SaveDAIDs() As Integer

End Class
