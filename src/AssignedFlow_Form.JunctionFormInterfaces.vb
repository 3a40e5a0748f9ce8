' Exposes this form's controls and state to shared junction-form code through iCommonJunctionForm
' and iCommonJunctionTransientform, so that code can drive any junction form without knowing its
' concrete fields. Most members simply hand back a control field or read and write a form
' variable, so both sides share one object and one value. Features this form does not have are
' answered in one of three ways: Nothing, an empty string, or a new control created on each read
' and not kept by the form. Callers must therefore null-check some members, and should expect
' changes made through the created-on-read members to be lost. Option Strict Off allows late-bound
' calls and implicit narrowing in this file.
Option Strict Off
Option Explicit On

Imports PropertyManager
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports PipeSurgeModel
Imports TransActionModel
Imports MoC_Model
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Web.HttpUtility
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.Utils.Animation
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports PSMModel
Imports DevExpress.XtraVerticalGrid.Rows
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class AssignedFlow_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

    ''' <summary>
    ''' These design-alert controls are declared WithEvents, so Handles clauses in the class can
    ''' bind to them. Being Public, they can also be reached directly from outside the form as well
    ''' as through the interfaces.
    ''' </summary>
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox

    ''' <summary>
    ''' Adds no logic of its own and only forwards to the form's SetupFormBeforeLoad. Any ordering
    ''' or state that call needs is therefore the caller's responsibility, exactly as if it were
    ''' called directly.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' Reads and writes the form's own JumpToPipeIndex. A value set through the interface is the
    ''' same value the form's code sees, with no copy and no validation of the range.
    ''' </summary>
    Public Property cJumpToPipeIndex As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToPipeIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Like cJumpToPipeIndex, this passes straight through to JumpToJctIndex. No check is made that
    ''' the index names an existing junction.
    ''' </summary>
    Public Property cJumpToJctIndex As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToJctIndex = Value
        End Set
    End Property

    Public ReadOnly Property cCMB_CustomList As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
        Get
            Return CMB_CustomList
        End Get
    End Property
    Public ReadOnly Property cCMB_Name As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property

    ''' <summary>
    ''' Shares the form's CurrentJctIndex variable directly. Shared code that changes it changes
    ''' which junction index the rest of the form works with.
    ''' </summary>
    Public Property cCurrentJctIndex As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(ByVal Value As Integer)
            CurrentJctIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes the usage mode straight through to FormUsage, so setting it from shared code changes
    ''' the form's own mode value at once.
    ''' </summary>
    Public Property cFormUsage As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns an empty string, and the setter drops the incoming value. Writing
    ''' a file name and reading it back therefore does not return what was written.
    ''' </summary>
    Public Property cRawDataFileName As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public ReadOnly Property cTXT_JctNumber As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_DefaultIconSize As CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayName As CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayNumber As CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing because this form has no elevation-same check box. Shared code must test for
    ''' Nothing before touching it, or a NullReferenceException is raised.
    ''' </summary>
    Public ReadOnly Property cCHK_ElevationSame As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return Nothing
        End Get
    End Property


    Public ReadOnly Property cCMB_ElevationUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_ElevationUnits
        Get
            Return CMB_ElevationUnits
        End Get
    End Property


    Public ReadOnly Property cCMB_IconSize As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_IconSize
        Get
            Return CMB_IconSize
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialPressureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return CMB_InitialPressureUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialTemperatureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return CMB_InitialTemperatureUnits
        End Get
    End Property


    ''' <summary>
    ''' One property implements the member of both interfaces. Code holding either interface gets
    ''' the same FormJctObj instance, so edits made through one are seen through the other.
    ''' </summary>
    Public ReadOnly Property cFormJCTObj As JunctionCommon Implements iCommonJunctionTransientform.cFormJCTObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

    Public ReadOnly Property cFRM_Icon As GroupBox Implements iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property

    Public ReadOnly Property cIMG_Icon As PictureBox Implements iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property

    Public ReadOnly Property cLBL_IconSize As Label Implements iCommonJunctionForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property

    Public ReadOnly Property cLBL_InitialTemperature As Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property

    ''' <summary>
    ''' The interface's specs tab maps onto TAB_Notes here. Shared code that adds controls to, or
    ''' hides, cTab_Specs is working on the notes tab page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property


    Public ReadOnly Property cTXT_DesignFactorJct As TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return TXT_DesignFactorJct
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation As TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property


    ''' <summary>
    ''' This form has no outlet elevation box, so Nothing is returned and callers must skip any work
    ''' on an outlet elevation.
    ''' </summary>
    Public ReadOnly Property cTXT_ElevationOut As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure As TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature As TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes As TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressureHead As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressurePressure As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property
    ''' <summary>
    ''' The three apply-transient options here and their counterparts under the transient interface
    ''' resolve to the same radio buttons for Ignore and None. A check made through either interface
    ''' is seen through the other.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientNone As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property
    ''' <summary>
    ''' The "InfinitePipe" option is backed by OPT_ApplyTransient_NoReflections. The transient
    ''' interface's cOPT_ApplyTransient_NoReflections, however, returns a new button on each read,
    ''' so only this member reaches the real control.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return OPT_ApplyTransient_NoReflections
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_None As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return OPT_SpecialCondition_None
        End Get
    End Property

    ''' <summary>
    ''' Alt1 maps to OPT_SpecialCondition_FlowOff. Alt2 and Alt3 below return Nothing, so of the
    ''' alternates only Alt1 has a real control here.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return OPT_SpecialCondition_FlowOff
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt3 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' All four base-area members return Nothing. Shared base-area handling must detect Nothing and
    ''' leave those fields alone on this form.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The upstream label implements both interfaces with one property, while the downstream label
    ''' below is exposed only through iCommonJunctionForm.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream As Label Implements iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property

    ''' <summary>
    ''' This form has no constants button, so Nothing is returned. A caller wiring a click handler
    ''' or setting Enabled must guard against it.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants As Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_Loss As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return TXT_Loss
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return LBL_Loss
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a new combo box that is not parented to the form. Items or a selection set
    ''' on it are gone on the next read, and two reads never compare equal by reference.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property

    ''' <summary>
    ''' This member and cOPT_ApplyTransient_Ignore below return the same fields as
    ''' cOPT_ApplyTransientNone and cOPT_ApplyTransientIgnore, under the transient interface's
    ''' names.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_None As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransient_Ignore As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

    ''' <summary>
    ''' Unlike cOPT_ApplyTransientInfinitePipe, this returns a new unparented RadioButton on each
    ''' read. Its Checked state never reflects or changes the form's no-reflections option.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' The four start-transient options pass straight through to the form's radio buttons. Checking
    ''' one through the interface takes part in the normal grouping behaviour of those buttons on
    ''' the form.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Time As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Time
        Get
            Return OPT_StartTransient_Time
        End Get
    End Property


    Public ReadOnly Property cOPT_StartTransient_Single As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Single
        Get
            Return OPT_StartTransient_Single
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualCyclic As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualCyclic
        Get
            Return OPT_StartTransient_DualCyclic
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualSequential As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualSequential
        Get
            Return OPT_StartTransient_DualSequential
        End Get
    End Property

    ''' <summary>
    ''' This and the members that follow expose the first event tab: its panel, labels, parameter
    ''' and operator combos, value box with units, and the two object and location pairs. The
    ''' second-event block below mirrors this layout one to one, so shared code can treat the two
    ''' events by the same pattern.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_FirstEvent As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_FirstEvent
        Get
            Return TAB_Event_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cFRM_EventTab_First As Panel Implements iCommonJunctionTransientform.cFRM_EventTab_First
        Get
            Return FRM_EventTab_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventParameter_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_EventParameter_FirstEvent
        Get
            Return LBL_EventParameter_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_Operator_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_Operator_FirstEvent
        Get
            Return LBL_Operator_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventValue_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_EventValue_FirstEvent
        Get
            Return LBL_EventValue_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventFirstObject_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_FirstEvent
        Get
            Return LBL_EventFirstObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventSecondObject_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_FirstEvent
        Get
            Return LBL_EventSecondObject_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' The event combos and value box returned here are the live controls. Filling them or reading
    ''' their selection through the interface acts directly on what the user sees.
    ''' </summary>
    Public ReadOnly Property cCMB_EventParameter_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventParameter_FirstEvent
        Get
            Return CMB_EventParameter_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventOperator_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventOperator_FirstEvent
        Get
            Return CMB_EventOperator_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cTXT_EventValue_FirstEvent As TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_FirstEvent
        Get
            Return TXT_EventValue_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventValueUnits_FirstEvent As UnitComboBox Implements iCommonJunctionTransientform.cCMB_EventValueUnits_FirstEvent
        Get
            Return CMB_EventValueUnits_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstObject_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstObject_FirstEvent
        Get
            Return CMB_EventFirstObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstLocation_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstLocation_FirstEvent
        Get
            Return CMB_EventFirstLocation_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondObject_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondObject_FirstEvent
        Get
            Return CMB_EventSecondObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondLocation_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondLocation_FirstEvent
        Get
            Return CMB_EventSecondLocation_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' Start of the second-event set. It has the same members as the first-event set, each bound to
    ''' its _SecondEvent field.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_SecondEvent As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_SecondEvent
        Get
            Return TAB_Event_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cFRM_EventTab_Second As Panel Implements iCommonJunctionTransientform.cFRM_EventTab_Second
        Get
            Return FRM_EventTab_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventParameter_SecondEvent As Label Implements iCommonJunctionTransientform.cLBL_EventParameter_SecondEvent
        Get
            Return LBL_EventParameter_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_Operator_SecondEvent As Label Implements iCommonJunctionTransientform.cLBL_Operator_SecondEvent
        Get
            Return LBL_Operator_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventValue_SecondEvent As Label Implements iCommonJunctionTransientform.cLBL_EventValue_SecondEvent
        Get
            Return LBL_EventValue_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventFirstObject_SecondEvent As Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_SecondEvent
        Get
            Return LBL_EventFirstObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventSecondObject_SecondEvent As Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_SecondEvent
        Get
            Return LBL_EventSecondObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventParameter_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventParameter_SecondEvent
        Get
            Return CMB_EventParameter_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventOperator_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventOperator_SecondEvent
        Get
            Return CMB_EventOperator_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cTXT_EventValue_SecondEvent As TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_SecondEvent
        Get
            Return TXT_EventValue_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventValueUnits_SecondEvent As UnitComboBox Implements iCommonJunctionTransientform.cCMB_EventValueUnits_SecondEvent
        Get
            Return CMB_EventValueUnits_SecondEvent
        End Get
    End Property


    Public ReadOnly Property cCMB_EventFirstObject_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstObject_SecondEvent
        Get
            Return CMB_EventFirstObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstLocation_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstLocation_SecondEvent
        Get
            Return CMB_EventFirstLocation_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondObject_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondObject_SecondEvent
        Get
            Return CMB_EventSecondObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondLocation_SecondEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondLocation_SecondEvent
        Get
            Return CMB_EventSecondLocation_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' Absolute and relative are the form's real radio buttons. The failure-transient pair further
    ''' down is created on each read instead.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransient_Absolute As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Absolute
        Get
            Return OPT_AbsoluteTransient_Absolute
        End Get
    End Property

    Public ReadOnly Property cOPT_AbsoluteTransient_Relative As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Relative
        Get
            Return OPT_AbsoluteTransient_Relative
        End Get
    End Property

    ''' <summary>
    ''' First-transient members expose the tab, its panel, the data grid, the edit and graph
    ''' buttons, and the repeat check box. The second-transient block repeats the same shape.
    ''' </summary>
    Public ReadOnly Property cTAB_TransientData_FirstTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
        Get
            Return TAB_TransientData_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cFRM_TransientTab_FirstTransient As Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
        Get
            Return FRM_TransientTab_FirstTransient
        End Get
    End Property

    ''' <summary>
    ''' C1FlexGridClassic is imported, so this short name and the fully qualified name used for the
    ''' second transient grid are the same type.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_FirstTransient As C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            Return GRD_TransientData_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient As Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            ' The field is declared as RENVEVIAButtonSplit but is handed out as a Button, so
            ' callers see only Button members.
            Return BTN_EditTransGrid_FirstTransient
        End Get
    End Property

    ''' <summary>
    ''' The graph button is returned as the form's own control, so handlers or state set through
    ''' this member apply to the visible button.
    ''' </summary>
    Public ReadOnly Property cBTN_ShowGraph_FirstTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
        Get
            Return BTN_ShowGraph_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cCHK_RepeatTransient_FirstTransient As CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
        Get
            Return CHK_RepeatTransient_FirstTransient
        End Get
    End Property

    ''' <summary>
    ''' Second-transient members bind to their _SecondTransient fields in the same way as the
    ''' first-transient set.
    ''' </summary>
    Public ReadOnly Property cTAB_TransientData_SecondTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
        Get
            Return TAB_TransientData_SecondTransient
        End Get
    End Property


    Public ReadOnly Property cFRM_TransientTab_SecondTransient As Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
        Get
            Return FRM_TransientTab_SecondTransient
        End Get
    End Property


    Public ReadOnly Property cGRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
        Get
            Return GRD_TransientData_SecondTransient
        End Get
    End Property


    Public ReadOnly Property cBTN_EditTransGrid_SecondTransient As Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
        Get
            Return BTN_EditTransGrid_SecondTransient
        End Get
    End Property


    Public ReadOnly Property cBTN_ShowGraph_SecondTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
        Get
            Return BTN_ShowGraph_SecondTransient
        End Get
    End Property


    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient As CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            Return CHK_RepeatTransient_SecondTransient
        End Get
    End Property

    ''' <summary>
    ''' Both failure absolute/relative members create a new RadioButton per read. The two returned
    ''' buttons share no container, so checking one does not uncheck the other, and no state is kept
    ''' between reads.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            Return New RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' The closing-transient failure tab, panel, grid and buttons are each created new on every
    ''' read and are not added to any container by these getters. Data written into the returned
    ''' grid is lost when the next read returns another instance.
    ''' </summary>
    Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
        Get
            Return New RENVEVIATabPage
        End Get
    End Property


    Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient As Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
        Get
            Return New Panel
        End Get
    End Property

    Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient As C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
        Get
            Return New C1FlexGridClassic
        End Get
    End Property

    Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient As Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            Return New Button
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
        Get
            Return New Button
        End Get
    End Property

    ''' <summary>
    ''' The opening-transient failure tab is likewise created new on each read. Shared code must not
    ''' rely on getting the same page twice or on it being part of the form's tab control.
    ''' </summary>
    Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
        Get
            Return New RENVEVIATabPage
        End Get
    End Property

End Class
