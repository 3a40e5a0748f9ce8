' Holds the designer-generated half of a Windows Forms user control: the child controls it keeps
' as WithEvents fields, plus private and Friend state fields with their starting values. Field
' initializers run when an instance is created, before the constructor body calls
' InitializeComponent, so values such as the service duration units are read once per instance.
' Disposal releases the designer's component container and then always hands off to the base
' UserControl.
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports ARWNLib2
Imports ARROWGISLib
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid.Design

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PNL_SelectType As System.Windows.Forms.Panel
    Friend WithEvents TAB_Pipes As System.Windows.Forms.TabPage
    Friend WithEvents TAB_Pumps As System.Windows.Forms.TabPage
    Friend WithEvents TAB_ControlValves As System.Windows.Forms.TabPage
    Friend WithEvents TAB_GeneralJunctions As System.Windows.Forms.TabPage

    Friend WithEvents PNL_AssignDB As AFTPanelXpand
    Friend WithEvents PNL_DRDefineControls As System.Windows.Forms.Panel
    Friend WithEvents PNL_ModifyDB As AFTPanelXpand
    Friend WithEvents SPL As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BTN_DurationUnits As System.Windows.Forms.Button
    Friend WithEvents BTN_MultipliersUnits As System.Windows.Forms.Button
    Friend WithEvents FRM_DBModify_Buttons As System.Windows.Forms.Panel
    Friend WithEvents TIM_Flash As System.Windows.Forms.Timer
    Friend WithEvents TT_DiscreteButtons As System.Windows.Forms.ToolTip
    Friend WithEvents CHK_Lock As System.Windows.Forms.CheckBox
    Friend WithEvents PNL_DiscreteInfo As System.Windows.Forms.Panel
    Friend WithEvents LBL_DiscInfo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TIM_ShowLock As System.Windows.Forms.Timer
    Friend WithEvents PIC_LockMouseIcon As System.Windows.Forms.PictureBox
    Friend WithEvents TT_DisableInfo As System.Windows.Forms.ToolTip
    Friend WithEvents MNU_SizingCDBOptions As System.Windows.Forms.ContextMenuStrip

    Dim mouseCol As Integer = 0
    Dim mouseRow As Integer = 0

    ''' <summary>
    ''' With no initializer, selectedTab holds the enum's zero value until something assigns it.
    ''' </summary>
    Dim selectedTab As dbObjectTypeEnum

    Dim MultiplierUnits As String = "Percent" 'Multiplier units is currently the same for all objects
    ''' <summary>
    ''' CostSettings.SystemLifeUnits is read and lower-cased once, when the control is constructed,
    ''' so later changes to that setting do not show here unless the field is reassigned.
    ''' </summary>
    Dim ServiceDurationUnits As String = CostSettings.SystemLifeUnits.ToLower ' Service duration units 
    Dim DBTabDisabled As Boolean = False

    'Database list variables
    Dim CostDBs As New List(Of String)
    Dim EnergyDBs As New List(Of String)
    ''' <summary>
    ''' These arrays are declared without a size, so they stay Nothing until assigned and must be
    ''' assigned before any code indexes them.
    ''' </summary>
    Dim ApplyAllMultCheckStates() As [C1].Win.C1FlexGrid.CheckEnum
    Dim ApplyAllDurCheckStates() As [C1].Win.C1FlexGrid.CheckEnum
    Dim FlashCDBs As Boolean = False
    Dim FlashEDBs As Boolean = False
    Dim FlashStateCDB As Boolean = False
    Dim FlashStateEDB As Boolean = False
    Dim FlashTicks As Integer = 0

    Dim previousSplitterPosition As Integer

    Friend pnlClickFlag As Boolean = False
    Dim LoadFlag As Boolean = False
    Friend noObjsFlag As Boolean = False
    Friend MinimizeModifyGrid As Boolean = True
    Dim MouseX_Assign As Integer = 0
    Dim MouseY_Assign As Integer = 0
    Dim MouseX_Mod As Integer = 0
    Dim MouseY_Mod As Integer = 0

    ''' <summary>
    ''' The control starts in continuous cost-table mode.
    ''' </summary>
    Dim discreteLevel As dbCostTableMode = dbCostTableMode.dbCostTablesContinuous
    Dim OptimizationButtonIcons As New ImageList
    Dim MouseRightClick As Boolean = False

    ''' <summary>
    ''' Both values start at 20, so the show delay begins at its maximum.
    ''' </summary>
    Dim LockShowDelay As Integer = 20
    Dim LockDelayMax As Integer = 20

    ''' <summary>
    ''' The field initializers above have already run by the time InitializeComponent is called
    ''' here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Dispose still runs even if disposing the container
        ' throws.
        Try
            ' The container is disposed only when disposing is True and it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
