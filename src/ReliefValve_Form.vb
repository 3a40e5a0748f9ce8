Imports CodeBase.Junction_Mod
Imports DevExpress.Utils

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization, iFillingDraining

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ToolTip1 is Public while the controls around it are Friend, so code outside this assembly
    ''' can reach it as well.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The edit-grid context menu and each of its items are separate WithEvents fields, so every
    ''' item's Click can have its own handler while the items share one menu strip.
    ''' </summary>
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TXT_BaseArea As System.Windows.Forms.TextBox
    Friend WithEvents GRA_Curve As RENVEVIAGraph
    Friend WithEvents BTN_ClearText As System.Windows.Forms.Button
    Friend WithEvents TAB_LossModel As RENVEVIATabPage
    Friend WithEvents FRM_ValveSetpoints As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_ExitPressure As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_RemoteSensing As System.Windows.Forms.GroupBox
    Friend WithEvents CHK_RemoteSensing As System.Windows.Forms.CheckBox
    Friend WithEvents OPT_RemoteOutlet As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_RemoteInlet As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_RemotePipe As System.Windows.Forms.Label
    Friend WithEvents LBL_BlowdownPressure As System.Windows.Forms.Label
    Friend WithEvents LBL_OverPressure As System.Windows.Forms.Label
    Friend WithEvents CHK_ConstantBackpressure As System.Windows.Forms.CheckBox
    Friend WithEvents FRM_ClosingType As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_CloseType_Time As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_CloseType_Snap As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_CloseType_Pressure As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_OpeningType As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_OpenType_Time As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_OpenType_Snap As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_OpenType_Pressure As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_PressureControlType As System.Windows.Forms.Label
    Friend WithEvents LBL_InlineExit As System.Windows.Forms.Label
    Friend WithEvents LBL_Exit As System.Windows.Forms.Label
    Friend WithEvents LBL_Internal As System.Windows.Forms.Label
    Friend WithEvents FRM_Profiles As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_CloseType_Never As System.Windows.Forms.RadioButton
    Friend WithEvents PIC_PressureIllustration As System.Windows.Forms.PictureBox
    Friend WithEvents LBL_PicturePressure As System.Windows.Forms.Label
    Friend WithEvents FRM_OrificeAreaDataSource As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_OpeningTransient As AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_ClosingTransient As AFTButtonSplit
    Friend WithEvents BTN_EditPctOpenGrid As AFTButtonSplit
    Friend WithEvents LBL_DisableInfo_RemoteSensing As Label
    Friend WithEvents LBL_DisableInfo_RemoteSensing_NoPipes As Label
    Friend WithEvents PNL_ExitTemperature As System.Windows.Forms.Panel
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' This is a second ToolTip instance, separate from ToolTip1. Its delays and display settings
    ''' are its own, so changing them leaves ToolTip1 unaffected.
    ''' </summary>
    Friend WithEvents TTP_InputInvalid As ToolTip

    Friend WithEvents LBL_FillingDrainingGasTemperature As System.Windows.Forms.Label
    Friend WithEvents LBL_FillingDrainingGasCdA As Label
    Friend WithEvents CHK_FillingDrainingVentProperties As CheckBox

    ''' <summary>
    ''' Like any VB Boolean field, both flags start as False and stay False until they are set. Code
    ''' that checks them sooner sees False.
    ''' </summary>
    Friend AFTComboBoxesInitialized As Boolean
    Friend AFTListBoxesInitialized As Boolean
    ''' <summary>
    ''' This index starts at 0 until assigned.
    ''' </summary>
    Private NewGridComboIndex As Integer

    ''' <summary>
    ''' As a Const this value is fixed when the code is compiled. It cannot be switched while the
    ''' program runs, and changing it means rebuilding.
    ''' </summary>
    Const ShowA5Profiles As Boolean = False
    ''' <summary>
    ''' An enum field starts at the member whose value is 0 until it is assigned.
    ''' </summary>
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    ''' <summary>
    ''' Friend, so other code in the assembly can read or replace the junction object. It is Nothing
    ''' until assigned, so any member access before then throws a NullReferenceException.
    ''' </summary>
    Friend FormJctObj As JunctionCommon
    Private OriginalCustomData As String
    Private CloseFormFlag As Boolean
    Private HighlightOn As Integer
    Private LoadFlag As Boolean
    ''' <summary>
    ''' Cancelled starts as False, so a caller that reads it after the form closes sees False unless
    ''' it was set.
    ''' </summary>
    Friend Cancelled As Boolean
    ''' <summary>
    ''' This index, like the two below it, is an Integer that starts at 0. The declaration gives no
    ''' separate value that marks it as unset.
    ''' </summary>
    Friend JumpToJctIndex As Integer                            'This variable is servers as a flag for the form to close and serves as a form calling object
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer

    Dim FullBuildStringUponFormEntry As String                  'This data object is a complete open window data set.  These properties are not saved in the output data set.  Used to revert midwindow when canceling.
    Dim OutputDependentBuildStringUponEntry As String
    'This data object contains output dependent info (results) in the dbuffersaved state when going midwindow and entering optimize.  Used to reset after reverting to midwindow state when coming back from optimize.

#Region "Temporary Raw Data Transfer variables"
    'These variables are used to temporarily transfer raw data between  specifications windows until everything is confirmed.
    'This data is a complete Object from the raw data variable.  This has no public structures that can store the data.
    Friend TempRawDataObj As RawDataSet
    Friend TempRawDataOverwrite As Integer  'Varaible indicates if user choose to overwrite or create new data set
    'Raw Data File Information used to transfer between subs
    Friend RawDataFileName As String                    'This variable contains the raw data description and table name
#End Region

    ''' <summary>
    ''' Each of the three row and column pairs keeps the remembered cell for its own grid. Moving in
    ''' one grid leaves the cell saved for another grid unchanged. All six values start at 0.
    ''' </summary>
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private RowOnFocusParameters As Integer
    Private ColOnFocusParameters As Integer
    Private RowOnFocusConst As Integer
    Private ColOnFocusConst As Integer
    ''' <summary>
    ''' This count starts at 0 until assigned.
    ''' </summary>
    Private ButtonFlashCount As Integer

    ''' <summary>
    ''' The count is kept apart from the array. SaveDAIDs stays Nothing until it is ReDim'd, and
    ''' calling UBound on Nothing throws. Loops should therefore be bounded by NumSaveDAIDs, or
    ''' check SaveDAIDs for Nothing first.
    ''' </summary>
    Private NumSaveDAIDs As Integer
    Private SaveDAIDs() As Integer

End Class
