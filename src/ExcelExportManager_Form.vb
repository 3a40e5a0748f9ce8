' Declares the controls and per-category parameter lists held by this Windows Form partial class,
' and defines its constructor and disposal. The constructor first builds the controls with
' InitializeComponent and only then hands the form to CommonControls.InitListControls, so the
' controls exist before that call sees them. Every collection field below is created empty when
' the form is constructed.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports DevExpress.Spreadsheet
Imports DevExpress.Spreadsheet.Commands
Imports DevExpress.Pdf.Drawing.DirectDraw.CoonsPatchMeshDraw
Imports System.Drawing
Imports CodeBase.mod_FilesandPaths

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CMB_ComponentEditor As ComboBox
    Friend WithEvents FRM_TopButtons As Panel
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents LBL_WorkbookPath As Label
    Friend WithEvents FRM_ExcelExportLocation As GroupBox
    Friend WithEvents OPT_NewWorkbook As RadioButton
    Friend WithEvents FRM_AllNoneInvert As Panel
    Friend WithEvents OPT_PreviouslySaved As RadioButton
    Friend WithEvents OPT_CurrentlyOpen As RadioButton
    ''' <summary>
    ''' A WithEvents field of the project's own combo box type, declared like the standard controls
    ''' around it.
    ''' </summary>
    Friend WithEvents CMB_ExistingInstance As RENVEVIAComboBox
    Friend WithEvents CHK_AutoExportAfterRun As CheckBox
    Friend WithEvents LBL_StarInfo As Label

    Private Const GRIDCELLPADDING As Integer = 20

    Private FilledRow As Integer
    Private FilledCol As Integer
    Private FilledComponentRow As Integer
    Private FilledComponentCol As Integer

    ''' <summary>
    ''' Maps each ComponentData.objtypesEnum value to one string, so each enum value holds at most
    ''' one entry.
    ''' </summary>
    Private SourceTypeDisplayDictionary As New Generic.Dictionary(Of ComponentData.objtypesEnum, String)
    ''' <summary>
    ''' Keyed by integer; each value is a sorted list of integer keys to strings, so its entries
    ''' enumerate in key order.
    ''' </summary>
    Private ObjLists As New Generic.Dictionary(Of Integer, Generic.SortedList(Of Integer, String))

    ''' <summary>
    ''' These lists all start empty and share the element type ExcelExportParameterInformation, so
    ''' code can treat any one of them the same way.
    ''' </summary>
    Private PipeParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private JunctionParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private PumpSumParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private ValveSumParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private HEXSumParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private TankSumParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private AxialPointsParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private GeneralParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private GSCGoalsParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private GSCVariablesParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private SizingPipeDesignRequirementsParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private SizingJctDesignRequirementsParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private SizingPumpDesignRequirementsParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private SizingControlValveDesignRequirementsParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private SizingTableParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private CostReportPipesParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private CostReportJctsParameterList As New Generic.List(Of ExcelExportParameterInformation)
    Private CostReportParameterList As New Generic.List(Of ExcelExportParameterInformation)

    Private UserSheetList As New Generic.List(Of String)
    Private GraphStringDictionary As New Generic.Dictionary(Of ComponentData.objtypesEnum, String)
    ''' <summary>
    ''' Because this is a SortedList, enumeration follows integer key order, not insertion order.
    ''' </summary>
    Private CurrentParameterUnitsSortedList As New Generic.SortedList(Of Integer, String)
    Private ListOfGraphItems As New Generic.List(Of String)
    Private PreviousExcelExportMgr As ExcelExportManager
    ''' <summary>
    ''' With no As clause and Option Strict Off, this field is typed Object and holds a boxed False.
    ''' </summary>
    Private IsHighlighted = False
    Private LocalWorkbookPathName As String

#Region " SplitterRatio Code"

    ''' <summary>
    ''' Starts False, so the form begins in its normal state.
    ''' </summary>
    Private IsAutoResizing As Boolean = False

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Must follow InitializeComponent, because before that call the control fields are still
        ' Nothing.
        CommonControls.InitListControls(Me)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only a true Disposing argument releases the components container, so a finalizer-driven
        ' call leaves managed objects alone.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whatever the Disposing flag, so the base form always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub

End Class
