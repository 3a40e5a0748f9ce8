#Region "Imports"
Imports System.IO
Imports System.Math
Imports ArrayAbstractionClass
Imports Junction_Mod.JunctionCommon
Imports Junction_Mod.JunctionMod
Imports Construction_Mod.ConstructionMod
Imports Element_Mod.ElementMod
Imports Pipe_Mod.PipeMod
Imports Valve_Mod.ValveMod
Imports WindowsHelpMod.WindowsHelp
Imports FluidPropertiesMod.FluidPropertiesMod
Imports SectionsMod.StationMod
Imports SectionsMod.sectionmod
Imports FieldsMod.FieldsMod
Imports VariantTypeMod.VariantTypeMod
Imports GlobalDeclarations.GlobalDeclarations
Imports TestEngineMod.TestEngineMod
Imports Report_Mod.ReportMod
Imports PipeDatabase_Mod.PipeDatabaseMod
Imports PumpDatabase_Mod.PumpModule
Imports ControlValveDatabase_Mod.ControlValveDatabaseMod
Imports VesselDatabase_Mod.VesselDatabaseMod
Imports Unit_Conversion_Mod.ConstantsAndUnits
Imports System.ComponentModel
Imports ARROW_Mod
Imports TransientDataPoint_Mod
Imports AFT
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Spray_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iCommonJunctionTransientform, Junction_Mod.iFillingDraining

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public, unlike the other controls, so this tooltip can be reached from outside the assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Each menu item is declared WithEvents on its own so that its Click can be handled separately
    ''' from the strip itself.
    ''' </summary>
    Friend WithEvents mEditGrid As ContextMenuStrip
    Friend WithEvents mPaste As ToolStripMenuItem
    Friend WithEvents mClear As ToolStripMenuItem
    Friend WithEvents mImport As ToolStripMenuItem
    Friend WithEvents mCopy As ToolStripMenuItem
    Friend WithEvents mAddTime As ToolStripMenuItem
    Friend WithEvents GRA_Curve As RENVEVIAGraph
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents BTN_EditTransGrid_FirstTransient As AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_SecondTransient As AFTButtonSplit
    Friend WithEvents LBL_LayersInfoHelp As LinkLabel
    ''' <summary>
    ''' A separate ToolTip component keeps its own settings (title, icon, delays), so invalid-input
    ''' hints can look different from ordinary hints without changing ToolTip1.
    ''' </summary>
    Friend WithEvents TTP_InputInvalid As ToolTip
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents LBL_FillingDrainingGasTemperature As Label
    Friend WithEvents LBL_FillingDrainingGasCdA As Label
    Friend WithEvents CHK_FillingDrainingVentProperties As CheckBox

#Region "Module Level Variables"

    Private NewGridComboIndex As Integer
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum ' Private variable representing the usage of the form.

    ''' <summary>
    ''' Nothing until assigned; any member that reads it before then raises a
    ''' NullReferenceException.
    ''' </summary>
    Friend FormJctObj As JunctionCommon  ' Jct object being worked with on the form
    ''' <summary>
    ''' The VB = operator treats Nothing and "" as equal while String.Equals does not, so the way
    ''' this is compared decides whether an unset value counts as a change.
    ''' </summary>
    Private OriginalCustomData As String ' Private variable containing the original custom data.  This is used to keep track of whether the custom data has changed or not.

    'Variables needed to control pipe grid resizing
    Private LoadFlag As Boolean 'grid init routines have completed
    Private CloseFormFlag As Boolean 'form is closing
    Private HighlightOn As Integer 'flag for highlighting in grid proc rtns
    Private Popup As Integer
    Private GridLeftShow As Single 'position in grid of left pane start
    Private GridClickY As Single 'for saving column width before drag
    Private FillGrid As Integer 'number of rows to fill due to user input
    Private PreviousType As Integer

    ''' <summary>
    ''' Reads False until code sets it, so a caller checking it sees "not cancelled" unless Cancel
    ''' logic ran.
    ''' </summary>
    Friend Cancelled As Boolean  'Flag whether Cancel button clicked

    ''' <summary>
    ''' All three indexes start at 0 until assigned, so 0 cannot be told apart from an unset value
    ''' without a separate check.
    ''' </summary>
    Friend JumpToJctIndex As Integer 'Variables used in form when the Jump to Jct button is clicked
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer

    ''' <summary>
    ''' Nothing until the window stores a value; the same Nothing-versus-"" comparison rule as
    ''' OriginalCustomData applies when checking for changes on close.
    ''' </summary>
    Private FullBuildStringUponFormEntry As String 'Full build string stored here when specialty window is opened, to be compared when the window is closed in case changes were made by the user within this window
    Private OutputDependentBuildStringUponEntry As String

    'Variables for the Raw Data File Functionality
    Friend TempRawDataObj As RawDataSet 'Temporarily stored raw data file object
    Friend TempRawDataOverwrite As Integer 'Checkbox state when Raw Data button is clicked
    Friend RawDataFileName As String 'Name of the raw data file stored here

    Private RowOnFocusConst As Integer 'Variables to store the active spreadsheet cell
    Private ColOnFocusConst As Integer

    ''' <summary>
    ''' Starts at 0 each time the form is created.
    ''' </summary>
    Private ButtonFlashCount As Integer

    Private NumSaveDAIDs As Integer 'the number of DAIDs selected on the form. This is saved at initialization and used to determine whether to log a recommendation if DAIDs change

    ''' <summary>
    ''' Holds the same selection that NumSaveDAIDs counts; keep the two in step, or the comparison
    ''' at close works from a count that does not match the array.
    ''' </summary>
    Private SaveDAIDs() As Integer 'an array of the selected DAIDs as the form is loaded

#End Region

End Class
