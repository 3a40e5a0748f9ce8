' Declares the fields of a Windows Forms dialog for a valve junction: the designer-placed controls
' (text boxes, graphs, combo boxes, radio buttons, buttons, panels, labels and grid context-menu
' items) and the working state the form keeps while it is open. The class inherits Form and
' implements five interfaces, so every member those interfaces require must be present in the
' class. The control fields are declared WithEvents so event handlers can bind to them. The state
' fields start at their language defaults (False, 0 or Nothing) until code assigns them.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports EGIS.ShapeFileLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class Valve_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iSpecWinCurveData
	Implements iCommonJunctionTransientform
	Implements iSpecWinOptimization
	Implements iFillingDraining

#Region "Designer"

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses, and assigning a
    ''' new instance to such a field moves that binding to the new object.
    ''' </summary>
    Friend WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRA_Curve As RENVEVIAGraph
    Friend WithEvents CMB_RedPortUnits As UnitComboBox
    Friend WithEvents CMB_RedPortType As RENVEVIAComboBox
    Friend WithEvents LBL_RedPortType As System.Windows.Forms.Label
    Friend WithEvents LBL_OutletAngle As System.Windows.Forms.Label
    Friend WithEvents LBL_InletAngle As System.Windows.Forms.Label
    Friend WithEvents LBL_PortDia As System.Windows.Forms.Label
    Friend WithEvents CHK_AngleSame As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_OutletAngle As System.Windows.Forms.TextBox
    Friend WithEvents TXT_InletAngle As System.Windows.Forms.TextBox
    Friend WithEvents TXT_Loss3 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Loss3 As System.Windows.Forms.Label
    Friend WithEvents TXT_Loss2 As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Loss2 As System.Windows.Forms.Label
    Friend WithEvents OPT_Loss_EquivLength As System.Windows.Forms.RadioButton
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Friend WithEvents BTN_DAAll As System.Windows.Forms.Button
    Friend WithEvents BTN_DANone As System.Windows.Forms.Button
    Friend WithEvents BTN_DAManager As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BTN_EditTransGrid_FirstTransient As AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_SecondTransient As AFTButtonSplit
    Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
    Friend WithEvents FRM_XtSource As System.Windows.Forms.GroupBox
    Friend WithEvents GRA_Characteristic As RENVEVIAGraph
    Friend WithEvents BTN_UpdateCharGraph As System.Windows.Forms.Button
    Friend WithEvents LBL_CharGraphMaxVal As System.Windows.Forms.Label
    Friend WithEvents TXT_CharGraphMaxVal As System.Windows.Forms.TextBox
    Friend WithEvents BTN_UpdateTransGraph As System.Windows.Forms.Button
    Friend WithEvents LBL_TransGraphMaxVal As System.Windows.Forms.Label
    Friend WithEvents GRA_TransientBehavior As RENVEVIAGraph
    Friend WithEvents TXT_TransGraphMaxVal As System.Windows.Forms.TextBox
    Friend WithEvents LBL_AdjustedLengthUnits As System.Windows.Forms.Label
    Friend WithEvents LBL_LeftPanelDockGap4 As System.Windows.Forms.Label
    Friend WithEvents LBL_LeftPanelDockGap3 As System.Windows.Forms.Label
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents PIC_EquivLengthInvalid As PictureBox
    ''' <summary>
    ''' The ToolTipController comes from the DevExpress utility library, while ToolTip1 and
    ''' TTP_InputInvalid are standard WinForms tooltips, so the form uses two separate tooltip
    ''' mechanisms.
    ''' </summary>
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents TTP_InputInvalid As ToolTip
    Friend WithEvents LBL_FillingDrainingGasTemperature As Label
    Friend WithEvents LBL_FillingDrainingGasCdA As Label
    Friend WithEvents LBL_FillingDrainingTransientWarning As LinkLabel
    Friend WithEvents CHK_FillingDrainingVentProperties As CheckBox
    Friend WithEvents LBL_GasVentWarning As LinkLabel
#End Region

#Region "Global declarations, enumerations, and other variable declarations"
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    Private NewGridComboIndex As Integer
    Private CloseFormFlag As Boolean
    Private HighlightOn As Boolean
    Private LoadFlag As Boolean
    ''' <summary>
    ''' As Friend fields, FormJctObj, Cancelled and the jump and current indexes can be read and set
    ''' by any code in the same assembly, not only by this form.
    ''' </summary>
    Friend FormJctObj As JunctionCommon
    Private OriginalCustomData As String
    Private PreviousType As Integer
    ''' <summary>
    ''' Cancelled stays False until code sets it, so a reader cannot tell an unset flag from a False
    ''' one.
    ''' </summary>
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String
    Friend TempRawDataObj As RawDataSet
    Friend TempRawDataOverwrite As Integer
    Friend RawDataFileName As String
    ''' <summary>
    ''' Each of these lines declares a row and column pair in one statement, and all six Integers
    ''' start at 0 until a value is stored.
    ''' </summary>
    Private RowOnFocus As Integer, ColOnFocus As Integer
    Private RowOnFocusParameters As Integer, ColOnFocusParameters As Integer
    Private RowOnFocusConst As Integer, ColOnFocusConst As Integer
    Private ButtonFlashCount As Integer
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' SaveDAIDs is declared without bounds, so it is Nothing until ReDim sizes it. NumSaveDAIDs is
    ''' a separate count, and nothing in these declarations ties it to the array's length.
    ''' </summary>
    Private SaveDAIDs() As Integer
    Private ActiveLossSource As LossSourceEnum
    Private LocalLossModel As LocalLossModelEnum
    Private ValveTypesLoadFlag As Boolean
    ''' <summary>
    ''' Each name in this list is its own Single, holding about seven significant digits, so results
    ''' stored here lose precision compared with Double arithmetic.
    ''' </summary>
    Private K As Single, K1 As Single, F1 As Single, F2 As Single, F3 As Single, F4 As Single, F5 As Single, F6 As Single, F7 As Single
    Private Beta As Single, Beta2 As Single, ft As Single
    Private varLineSize As Single, varLineArea As Single
    Private varRedPortDia As Single, varRedPortArea As Single
    Private varInletAngle As Single, varOutletAngle As Single
    ''' <summary>
    ''' Both flags start as False, so any behaviour keyed on them is off until code sets them.
    ''' </summary>
    Private UsePortAreaFlag As Boolean, ConfigOnly As Boolean
#End Region

End Class
