' A Windows Forms dialog for a spray junction that also fills the roles of four junction
' interfaces: common form, curve data, transient form, and filling/draining. It holds the dialog's
' controls as WithEvents fields, including fields for elevation, geometry, back pressure, the loss
' model, flow area and a curve graph tab. The constructor builds the controls first and then binds
' the eight event object and location combo boxes. Dispose releases the designer's component
' container before handing off to the base form.
Partial Friend Class Spray_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iCommonJunctionTransientform, Junction_Mod.iFillingDraining

    Private AFTComboBoxesInitialized As Boolean = False
    Private AFTListBoxesInitialized As Boolean = False
    ''' <summary>
    ''' A VB array bound of 4 gives five elements, indexed 0 to 4.
    ''' </summary>
    Private GridWidth(4) As Single
    Private GridLeft(4) As Single
    ''' <summary>
    ''' A bound of 2 gives three elements, indexed 0 to 2, and the same holds for ColOnFocus.
    ''' </summary>
    Private RowOnFocus(2) As Integer
    Private ColOnFocus(2) As Integer
    ''' <summary>
    ''' Read once from GlobalDeclarations.ModelSavedFlag when the instance is created, because field
    ''' initializers run before the body of New.
    ''' </summary>
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = GlobalDeclarations.ModelSavedFlag
    ''' <summary>
    ''' Each form instance creates its own tooltip controller.
    ''' </summary>
    Private TTController As New DevExpress.Utils.ToolTipController

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' These calls must come after InitializeComponent, which creates the combo boxes. Each of
        ' the eight boxes gets BindStart then BindEnd, covering first and second object and
        ' location for both events.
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

    Private avb As Boolean
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed cleanup runs only when Disposing is True. The base Dispose still runs either
        ' way.
        If Disposing Then
            If Not avb Then
                avb = True
            End If
            ' The designer's container can be Nothing when the form has no components, so it is
            ' checked first.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Assigning a new control to one of
    ''' these fields moves its handlers to that control.
    ''' </summary>
    Public WithEvents TIM_ButtonFlash As Timer
    Public WithEvents CMB_SameAs As RENVEVIAComboBox
    Public WithEvents BTN_Jump As Button
    Public WithEvents CMB_Name As RENVEVIAComboBox
    Public WithEvents BTN_OK As Button
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_Help As Button
    Public WithEvents TXT_JctNumber As TextBox
    Public WithEvents CMB_CustomList As RENVEVIAComboBox
    Public WithEvents CMB_ElevationUnits As UnitComboBox
    Public WithEvents TXT_Elevation As TextBox
    Public WithEvents FRM_Elevation As GroupBox
    Public WithEvents CMB_SprinklerPressureUnits As UnitComboBox
    Public WithEvents OPT_Geometry_Sparger As RadioButton
    Public WithEvents OPT_Geometry_SprayNozzle As RadioButton
    Public WithEvents FRM_Geometry As GroupBox
    Public WithEvents CMB_BackTemperatureUnits As UnitComboBox
    Public WithEvents TXT_BackTemperature As TextBox
    Public WithEvents TXT_BackPressure As TextBox
    Public WithEvents CMB_BackPressureUnits As UnitComboBox
    Public WithEvents OPT_BackPressureType_Head As RadioButton
    Public WithEvents OPT_BackPressureType_Pressure As RadioButton
    Public WithEvents LBL_BackPressure As Label
    Public WithEvents LBL_BackTemperature As Label
    Public WithEvents FRM_ExitValve As GroupBox
    Public WithEvents TXT_SpargerHoles As TextBox
    Public WithEvents CMB_FlowAreaUnits As UnitComboBox
    Public WithEvents BTN_Constants As Button
    Public WithEvents OPT_Loss_KFireSprinkler As RadioButton
    Public WithEvents OPT_Loss_CdSpray As RadioButton
    Public WithEvents FRM_LossModel As GroupBox
    Public WithEvents CMB_SprinklerFlowUnits As UnitComboBox
    Public WithEvents LBL_MaxAxis As Label
    Public WithEvents BTN_UpdateGraph As Button
    Public WithEvents TXT_MaxAxisValue As TextBox
    Public WithEvents TAB_Curve_Graph As RENVEVIATabPage
End Class
