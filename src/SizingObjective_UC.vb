Option Explicit On
Imports DevExpress.Utils.Win.Hook
Imports DevExpress.XtraEditors.Controls
Imports EGIS.ShapeFileLib
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SizingObjective_UC
    Inherits System.Windows.Forms.UserControl

    'Purpose:   Ask the user for the desired objective for the optimization (Minimize, Maximize)
    '           and the objective type (Cost, Weight, Surface Area, Flow Volume)
    '           This control manages all interactions relating to sizing the model

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BTN_Help_LockAftrRn As System.Windows.Forms.Button
    Friend WithEvents PIC_LockMouseIcon As PictureBox
    Friend WithEvents TIM_ShowLock As Timer
    Friend WithEvents FRM_Locking As GroupBox
    Friend WithEvents BTN_LockGetDefaults As Button
    Friend WithEvents BTN_LockSetDefault As Button
    Friend WithEvents FRM_DDC As GroupBox
    Friend WithEvents BTN_Help_DDC As Button
    Friend WithEvents CHK_EnableDDC As CheckBox
    Friend WithEvents LBL_MaxWarning As Label
    Friend WithEvents PNL_SizingOff As System.Windows.Forms.Panel
    Friend WithEvents BTN_TurnOnANS As System.Windows.Forms.Button
    Friend WithEvents LBL_SizingOffInfo As System.Windows.Forms.Label

#Region "Variables/Etc."

    'Flags
    Private LoadFlag As Boolean         'Indicates the program should not register current user actions (because updating the form)
    Private UserCancel As Boolean       'Indicates the user has canceled changes
    'Cost Variables
    Private oldCat As Optimization_Mod.optobjCategoryEnum
    Private oldCostType As GlobalDeclarations.optobjCostTypeEnum
    Private newCat As Optimization_Mod.optobjCategoryEnum
    Private newCostType As GlobalDeclarations.optobjCostTypeEnum
    'Property Variables
    Private previousCostSettingSelection As Optimization_Mod.costsettingtypeEnum
    ''' <summary>
    ''' Starts at the continuous level, so a previous level exists before the user has changed
    ''' anything.
    ''' </summary>
    Private previousSizingLevel As GlobalDeclarations.optlevelEnum = GlobalDeclarations.optlevelEnum.optlevelContinous
    Private StatusUpdateQueued As Boolean = False
    Private HighlightOn As Integer
    Private costString As String = "Cost"
    Private LockState As Boolean = False
    Private listBoxSelectFlag As Boolean = False
    ''' <summary>
    ''' Created with the control, so it is not Nothing when first read, and it holds at most one
    ''' grid column for each cost category.
    ''' </summary>
    Private previousGridConfig As New Dictionary(Of costSelectionMtxCostCatEnum, costGridColEnum)
    ''' <summary>
    ''' Starts at -1, which is outside every valid grid column and row index.
    ''' </summary>
    Private mouseCol As Integer = -1
    Private mouseRow As Integer = -1
    Private SizingLevelChanging As Boolean = False
    Private GridChangingFlag As Boolean = False
    Private LockStatusChangingFlag As Boolean = False
    ''' <summary>
    ''' Both start at 20, so this counter begins at its maximum and the limit stays in LockDelayMax.
    ''' </summary>
    Private LockShowDelay As Integer = 20
    Private LockDelayMax As Integer = 20
    Private MouseX As Integer = 0
    Private MouseY As Integer = 0

#End Region

    ''' <summary>
    ''' Child controls exist only after InitializeComponent returns, so any setup added here must
    ''' come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs MyBase.Dispose even if disposing components throws, so the base
        ' control is still released.
        Try
            ' Components are disposed only when disposing is True; on the finalizer path (False)
            ' they may already have been finalized.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
