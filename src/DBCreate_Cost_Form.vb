<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class DBCreate_Cost_Form
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	''' <summary>
	''' The class is Friend, so marking this field Public still makes it reachable only from inside
	''' this assembly.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents TVW_Materials As System.Windows.Forms.TreeView
	Friend WithEvents LVW_ScaleTables As System.Windows.Forms.ListView
	Friend WithEvents TVW_AddLoss As System.Windows.Forms.TreeView
	Friend WithEvents BTN_MaterialExport As System.Windows.Forms.Button
	Friend WithEvents BTN_MaterialImport As System.Windows.Forms.Button
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents FRM_ANSDiscreteOptions As System.Windows.Forms.GroupBox
	Friend WithEvents CHK_ValveDiscrete As System.Windows.Forms.CheckBox
	Friend WithEvents CHK_PumpDiscrete As System.Windows.Forms.CheckBox
	Friend WithEvents BTN_JunctionImport As Button
	Friend WithEvents BTN_JunctionExport As Button
	Friend WithEvents PNL_Info As Panel
	Friend WithEvents Label5 As Label
	Friend WithEvents LBL_OpenAny As Label
	Friend WithEvents Label3 As Label
	Friend WithEvents LBL_OpenAvail As Label
	Friend WithEvents Label2 As Label
	Friend WithEvents LBL_New As Label
	Friend WithEvents LBL_Info As Label
	Friend WithEvents BTN_EditTableGrid As AFTButtonSplit

	''' <summary>
	''' Each grid has its own row and column pair, so moving focus in one grid leaves the remembered
	''' cell of every other grid untouched.
	''' </summary>
	Private RowOnFocusMat As Integer
	Private ColOnFocusMat As Integer
	Private RowOnFocusJct As Integer
	Private ColOnFocusJct As Integer
	Private RowOnFocusAddLoss As Integer
	Private ColOnFocusAddLoss As Integer
	Private RowOnFocusScaleTable As Integer
	Private ColOnFocusScaleTable As Integer
	Private RowOnFocusGlblMult As Integer
	Private ColOnFocusGlblMult As Integer

	' global status variables
	Private DataChangedFlag As Boolean 'Indicates that cost data has been changed since last save - used for dialog only

	Private CostDBFilename As String 'Main database file location
	Private EngineeringDBFilename As String 'Engineering database file location
	Private EngDBDescription As String
	Private EngDBSourceNum As Integer

	' temp arrays for engineering data, edited in this form
	Private NumTempMaterials As Integer
	Private NumTempCustomJcts As Integer
	Private TempAddLossMgr As CAddLossMgr
	Private NumTempAddLoss As Integer

	' cost database manager for entire cost database form

	' declarations to sort grids
	Private lvwColumnSorter As CommonSort.ListViewColumnSorter

	''' <summary>
	''' These per-grid change flags are separate variables from DataChangedFlag. Setting or clearing
	''' one does not set or clear the other, so both must be kept in step wherever an edit or save
	''' happens.
	''' </summary>
	Private MaterialGridChanged As Boolean
	Private ActiveMaterialRefersTo As String

	Private JctGridChanged As Boolean
	Private ActiveJctRefersTo As String

	Private ActiveAddLossRefersTo As String

	Private ScaleTableGridChanged As Boolean
	Private ActiveScaleTable As Integer

	Private LoadFlag As Boolean
	Private SaveCanceled As Boolean

	' vars to set from calling sub

	' local constants
	Private Const AllSizes As String = "all sizes"
	Private Const AllTypes As String = "all types"
End Class
