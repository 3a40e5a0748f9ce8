' Sets up the tank junction form's construction and disposal, and declares its shared flags and
' designer controls. The constructor first runs InitializeComponent so the controls exist, then
' calls BindStart followed by BindEnd on each of the eight event object and location combo boxes,
' covering both events. Dispose frees the designer component container only on explicit disposal
' and always defers to the base form.
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports System.Drawing
Imports ArrowUtility

Partial Friend Class Tank_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform

    Private Property tt As New System.Windows.Forms.ToolTip
    'Used to determine if AFTComboBoxes have been populated
    Friend AFTComboBoxesInitialized As Boolean = False
    ''' <summary>
    ''' Plays the same role for list boxes as the combo box flag above; starts False and is not set
    ''' here.
    ''' </summary>
    Friend AFTListBoxesInitialized As Boolean = False
    'Used to prevent combo box from sorting/populating with wrong units
    Private LoadingUnits As Boolean = False
    ''' <summary>
    ''' Takes its starting value from ModelSavedFlag when the form is created.
    ''' </summary>
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = ModelSavedFlag
    ''' <summary>
    ''' A DevExpress tooltip controller, kept apart from the Windows Forms tooltip in tt.
    ''' </summary>
    Dim TTController As New ToolTipController

    ''' <summary>
    ''' Becomes True on the first Dispose call with Disposing set, and stays True after that.
    ''' </summary>
    Private disposedValue As Boolean

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Each combo box gets BindStart immediately followed by BindEnd, in a fixed order; these
        ' calls must come after InitializeComponent, which creates the controls.
        CMB_EventFirstObject_FirstEvent.BindStart()
        CMB_EventFirstObject_FirstEvent.BindEnd()
        CMB_EventFirstLocation_FirstEvent.BindStart()
        CMB_EventFirstLocation_FirstEvent.BindEnd()
        CMB_EventSecondObject_FirstEvent.BindStart()
        CMB_EventSecondObject_FirstEvent.BindEnd()
        CMB_EventSecondLocation_FirstEvent.BindStart()
        CMB_EventSecondLocation_FirstEvent.BindEnd()
        CMB_EventFirstObject_SecondEvent.BindStart()
        CMB_EventFirstObject_SecondEvent.BindEnd()
        CMB_EventFirstLocation_SecondEvent.BindStart()
        CMB_EventFirstLocation_SecondEvent.BindEnd()
        CMB_EventSecondObject_SecondEvent.BindStart()
        CMB_EventSecondObject_SecondEvent.BindEnd()
        CMB_EventSecondLocation_SecondEvent.BindStart()
        CMB_EventSecondLocation_SecondEvent.BindEnd()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' On the finalizer path Disposing is False, so the managed components are left alone.
        If Disposing Then
            If Not disposedValue Then
                disposedValue = True
            End If
            ' components is Nothing when the designer created no components, hence this check.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs whether Disposing is True or False, so the base form always does its own cleanup.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer

    Public WithEvents CMB_SameAs As RENVEVIAComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_Name As RENVEVIAComboBox
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
    Public WithEvents CMB_CustomList As RENVEVIAComboBox
    Public WithEvents CMB_ElevationUnits As UnitComboBox
    Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
    Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Public WithEvents LBL_ZeroDepthMessage As System.Windows.Forms.Label
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_SameAs As System.Windows.Forms.Label
    Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
    Public WithEvents LBL_Name As System.Windows.Forms.Label
    Public WithEvents LBL_CustomList As System.Windows.Forms.Label
    Public WithEvents LBL_NeededPipes As System.Windows.Forms.Label
#End Region

End Class
