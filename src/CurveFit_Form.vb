Imports DevExpress.Utils

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The DesignerGenerated attribute marks these control fields as kept by the Windows Forms
    ''' designer, down to the region below. Hand edits to them can be rewritten when the form is
    ''' saved in the designer. Any Handles clause that names one of these WithEvents fields must
    ''' change when the field is renamed.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TXT_MaxX_7 As TextBox
    Friend WithEvents LBL_MaxX_7 As Label

#Region " Declare Variables and Objects "
    Friend RawDataObj As RawDataSet
    Private mvarCurrentConfig As Integer
    Private mvarNumPumpConfigs As Integer
    ''' <summary>
    ''' These arrays are declared without bounds, so they stay Nothing until a ReDim sizes them.
    ''' Indexing one before then throws, even with mvarCurrentConfig still at its starting value of
    ''' 0.
    ''' </summary>
    Private mvarPumpConfig() As PumpConfig
    Private mvarConfigRawData() As RawDataSet
    Private mvarOriginalConfigIndex() As Integer
    Private mvarFluidObj As Fluid
    Private mvarMaterialObj As PipeMaterial
    Private mvarInsulationObj As Insulation
    Private OriginalCustomIndex As Integer
    Friend HelpContextID As HelpSource.HelpEnum
    Private DoNotClearCurveFitComponents As Boolean
    Private mvarMaxGraphX As Single
    Private mvarMinGraphX As Single
    Private mvarPumpName As String
    Private mvarPumpJctIndex As Integer
    Private FluidIsInI4Format As Boolean
    Private LoadFlag As Boolean     'This flag is true while the form used for loading and is inset "false" at all other times.
    Private mvarDontShowGraph As Boolean
    ''' <summary>
    ''' Form widths are set per kind of data edited. Only the pipe material layout also fixes a
    ''' height.
    ''' </summary>
    Private Const SinglePumpFormWidth As Integer = 700
    Private Const MultiplePumpFormWidth As Integer = 900
    Private Const NonPumpJctWidth As Integer = 650
    Private Const SolidWidth As Integer = 650
    Private Const PipeMaterialWidth As Integer = 900
    Private Const PipeMaterialHeight As Integer = 725
    'For displaying curve fit data
    Private NumDataCols As Integer
    Private ColDataType() As colDataTypeEnum
    Private ColEditType() As colEditTypeEnum
    Private ColUnitFamily() As Integer 'which unit family is used by this column
    Private ColUnits() As String        'specific units
    Private ColDependantType() As colDependantTypeEnum
    Private ColYRawDataIndex() As Integer
    Private ColPropertyObjIndex() As Integer
    Private ColFastChart() As Boolean   'This is a flag to indicate if a value is to be used for charts to speed up their loading
    'Note: No longer used because this was replaced by a C1 chart
    Dim ColCurveFitConstants() As CurveFitConstStruct
    Private Const MaxCurveFitConst As Integer = 5
    'Arrays for defining various charts
    Private NumDataCharts As Integer
    Private DataChartDefinition() As DataChartStruct
    'Miscellaneous
    Private FirstDataRowOffset As Integer     'Sets which row is the first row with data in it (do not want to change this constant
    'once set as other iterations depend on it. ie When moving data chart from one row to the next
    Private Const FirstTabIndexForCharts As Integer = 3                                                                                                                                         'First sheet to contain a data chart.
    Private mvarPumpConfigDataStatus As ConfigStatus
#End Region

    ''' <summary>
    ''' Visual Basic names are case-insensitive, so the lower-case pumpconfigtype and
    ''' pumpcomptypeEnum resolve to their types however those are cased where declared.
    ''' </summary>
    Private mvarConfigType As pumpconfigtype
    Private mvarFormUsageType As formusageEnum
    Friend PumpCompType As pumpcomptypeEnum
    Private FlowType As Integer
    Private PressureType As Integer
    Private PowerType As Integer 'not used
    Private UsePressureNotDeltaP As Boolean
    Friend LocalSlurryMRawDataUsed As Integer
    Private mvarLocalSlurryMRawData As RawDataSet
    'User added to get CurveFitType for Valve and Ball Joints (NSL fit)
    Friend KPowerLaw_lbm_p_sec_ft As Single
    Friend nPowerLaw As Single
    Friend RcBingham_lbm_p_sec_ft As Single
    Friend SyBinghamPsia As Single
    Friend SyHerschelPsia As Single
    Friend NSL_ViscUnits_k As String
    Friend NSL_ViscUnits_n As String
    Friend NSL_ViscUnits_HB As String
    Friend mvarNSLRawDataType As Integer
    Private JctIsSpray As Boolean
    Private ButtonFlashCount As Integer
    Private GraphHasBeenCustomizedHere As Boolean
    'Create object for holding ToolTip functions
    Private FirstEnthalpyCol As Integer
    Private FirstDensityCol As Integer
    Private CurrentEditGrid As EditGridEnum
End Class
