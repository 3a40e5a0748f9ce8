Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Orifice_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization, Junction_Mod.iFillingDraining

	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Not declared WithEvents, so no Handles clause can target this tooltip. It is Public, while
	''' the other controls are Friend and reachable only inside this assembly.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' The menu items below are declared WithEvents so their Click handlers can be wired with
	''' Handles clauses.
	''' </summary>
	Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents GRA_Curve As RENVEVIAGraph
	Friend WithEvents TXT_BaseArea As System.Windows.Forms.TextBox
	Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
	Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
	''' <summary>
	''' A second ToolTip instance, so its text and timing are set apart from ToolTip1.
	''' </summary>
	Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip
	Friend WithEvents LBL_FillingDrainingGasTemperature As System.Windows.Forms.Label
	Friend WithEvents LBL_FillingDrainingGasCdA As System.Windows.Forms.Label
	Friend WithEvents CHK_FillingDrainingVentProperties As System.Windows.Forms.CheckBox
	Friend WithEvents LBL_GasVentWarning As System.Windows.Forms.LinkLabel

	''' <summary>
	''' Until it is set, an enum field holds the member whose value is zero.
	''' </summary>
	Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum 'Usage of form (normal, optimization, etc.)
	''' <summary>
	''' Nothing until a junction object is assigned, so its members cannot be read before then.
	''' </summary>
	Friend FormJctObj As JunctionCommon 'Object with copy of values on screen (including summary of pipe values)
	Private OriginalCustomData As String 'Local variable for custom data

	''' <summary>
	''' Both flags start as False when the form object is created.
	''' </summary>
	Private CloseFormFlag As Boolean 'Flag indicating form is closing
	Private LoadFlag As Boolean 'Flag indicating form is loading or renewing
	''' <summary>
	''' Option Strict is On, so a Double result must be converted explicitly, for example with CSng,
	''' before it is stored in these Single fields. Single keeps only about seven significant
	''' digits.
	''' </summary>
	Private UpstreamPipeArea As Single 'Upstream pipe area ratio factor
	Private DownstreamPipeArea As Single 'Downstream pipe area ratio factor
	Private HighlightOn As Integer
	''' <summary>
	''' Friend so the calling code can read it once the dialog has closed. It starts as False.
	''' </summary>
	Friend Cancelled As Boolean 'Information value, flag set when the form is cancelled

	Friend JumpToJctIndex As Integer 'Location to add node
	Friend JumpToPipeIndex As Integer 'Location to add pipe which is attached to JumpToJctIndex
	Friend CurrentJctIndex As Integer 'Location of current junction

	Private FullBuildStringUponFormEntry As String
	Private OutputDependentBuildStringUponEntry As String

	''' <summary>
	''' Fields keep their values after Close, so the caller can read this as long as it holds a
	''' reference to the form.
	''' </summary>
	Public ModelSavedStateAfterClose As GlobalDeclarations.ModelSaveFlagEnum = GlobalDeclarations.ModelSavedFlag

	Friend TempRawDataObj As RawDataSet
	Friend TempRawDataOverwrite As Integer
	Friend RawDataFileName As String

	Private RowOnFocus As Integer 'Row with focus
	Private ColOnFocus As Integer 'Column with focus
	Private RowOnFocusConst As Integer 'Row with focus
	Private ColOnFocusConst As Integer 'Column with focus

	Private ButtonFlashCount As Integer
	Private UpStreamAreaRatio As Single
	Private NewGridComboIndex As Integer

	Private NumSaveDAIDs As Integer
	''' <summary>
	''' This array is Nothing until it is sized, and NumSaveDAIDs starts at zero. Indexing the array
	''' before it is allocated throws a NullReferenceException.
	''' </summary>
	Private SaveDAIDs() As Integer

End Class
