' Adapts the pump form to three shared interfaces so that common junction, curve-data and
' transient code can reach its controls and state without knowing the concrete form type. Almost
' every member is a one-line property. Most hand back the form's own live controls or forward to
' its fields. Others return a freshly created, unattached control or Nothing, so shared code gets
' an object but nothing it does reaches the visible form. LoadTransientFirstRow is the one piece
' of logic. It fills the first data row of a transient grid from the pump's static options, and it
' does so only when the time-based start option is checked.
#Region " Option Statements "

Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid.Classic

#End Region

Partial Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Being Public and WithEvents, this label can be reached directly by any holder of the form,
    ''' and Handles clauses in this class can attach to its events without going through the
    ''' interface wrappers below.
    ''' </summary>
    Public WithEvents LBL_GraphFlowRateUnits As System.Windows.Forms.Label

#End Region

#Region " Private Declarations - JCT windows only"


    ''' <summary>
    ''' Junction object associated with this junction.
    ''' </summary>
    ''' <remarks></remarks>

    Private Property IsLoadingUnits As Boolean


#End Region

#Region " Designer Declarations "


    ''' <summary>
    ''' Equation image
    ''' - Currently defined in common control
    ''' </summary>
    Public WithEvents IMG_Equation As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Constants grid
    ''' - Currently defined in common control
    ''' </summary>
    Public WithEvents GRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    ''' <summary>
    ''' Assigned flow pressure textbox
    ''' </summary>
    Public WithEvents TXT_AssignedFlowPressure As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Fixed speed option
    ''' </summary>
    Public WithEvents OPT_Speed_Fixed As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Control set point textbox
    ''' </summary>
    Public WithEvents TXT_ControlSetpoint As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Mass flow control type
    ''' </summary>
    Public WithEvents OPT_ControlType_MassFlow As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Volumetric flow rate control type
    ''' </summary>
    Public WithEvents OPT_ControlType_VolumetricFlow As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Speed textbox
    ''' </summary>
    Public WithEvents TXT_Speed As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Pump characteristic curve type, centrifugal 
    ''' </summary>
    Public WithEvents OPT_Category_Centrifugal As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Pump characteristic curve type, fan
    ''' </summary>
    Public WithEvents OPT_Category_Fan As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Pump characteristic curve type, PAT
    ''' </summary>
    Public WithEvents OPT_Category_PAT As System.Windows.Forms.RadioButton
#End Region

#Region "Interface Implementations"

    ''' <summary>
    ''' Interface entry point for setup before the form is shown; it only forwards to
    ''' SetupFormBeforeLoad, so any setup change belongs in that method, and callers holding only
    ''' the interface reach it through this name.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' Getter and setter both touch JumpToPipeIndex, so a value written through the interface is
    ''' exactly what the form itself later reads, and the reverse.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToPipeIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Same two-way pass-through as the pipe jump index, here over JumpToJctIndex.
    ''' </summary>
    Public Property cJumpToJctIndex() As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToJctIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the form's own combo box object, so items, selection or enabled state changed by
    ''' shared code show up on this form.
    ''' </summary>
    Public ReadOnly Property cCMB_CustomList() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
        Get
            Return CMB_CustomList
        End Get
    End Property

    Public ReadOnly Property cCMB_Name() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property

    ''' <summary>
    ''' Two-way pass-through to CurrentJctIndex; shared code and the form see one value, with no
    ''' range check here.
    ''' </summary>
    Public Property cCurrentJctIndex() As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(ByVal Value As Integer)
            CurrentJctIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes FormUsage through the interface; the setter stores the enum value unchanged, so any
    ''' usage-specific behaviour depends on what the caller assigns.
    ''' </summary>
    Public Property cFormUsage() As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns an empty string on every call and the setter discards its value, so a
    ''' name assigned through the interface cannot be read back.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return ""
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Returns the live junction-number text box, so text written by shared code appears on the
    ''' form immediately.
    ''' </summary>
    Public ReadOnly Property cTXT_JctNumber() As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property

    ''' <summary>
    ''' Each of these check-box properties returns the form's own control, so Checked changes made
    ''' through the interface and by the user are the same state.
    ''' </summary>
    Public ReadOnly Property cCHK_DefaultIconSize() As CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayName() As CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayNumber() As CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_ElevationSame() As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return CHK_ElevationSame
        End Get
    End Property

    ''' <summary>
    ''' Typed as UnitComboBox rather than a plain combo box, which gives unit-handling callers the
    ''' members of that type on the elevation units list.
    ''' </summary>
    Public ReadOnly Property cCMB_ElevationUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_ElevationUnits
        Get
            Return CMB_ElevationUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_IconSize() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_IconSize
        Get
            Return CMB_IconSize
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialPressureUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return CMB_InitialPressureUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialTemperatureUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return CMB_InitialTemperatureUnits
        End Get
    End Property

    ''' <summary>
    ''' Returns the icon group box itself, so shared code can show, hide or move the whole icon area
    ''' through it.
    ''' </summary>
    Public ReadOnly Property cFRM_Icon() As GroupBox Implements iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property

    Public ReadOnly Property cIMG_Icon() As PictureBox Implements iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property

    Public ReadOnly Property cLBL_IconSize() As Label Implements iCommonJunctionForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property

    Public ReadOnly Property cLBL_InitialTemperature() As Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property

    ''' <summary>
    ''' The interface asks for a specs tab, but this form answers with TAB_Notes, so whatever shared
    ''' code does to that tab page acts on the notes tab.
    ''' </summary>
    Public ReadOnly Property cTab_Specs() As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property

    Public ReadOnly Property cTXT_DesignFactorJct() As TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return TXT_DesignFactorJct
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation() As TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property

    ''' <summary>
    ''' Returns the outlet elevation text box; callers can use it alongside cTXT_Elevation and
    ''' cCHK_ElevationSame to handle inlet and outlet elevations.
    ''' </summary>
    Public ReadOnly Property cTXT_ElevationOut() As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return TXT_ElevationOut
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure() As TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature() As TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes() As TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property

    ''' <summary>
    ''' Option to specify liquid initial pressure head.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property cOPT_InitialPressureHead() As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property

    ''' <summary>
    ''' Option to specify liquid initial pressure.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property cOPT_InitialPressurePressure() As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property

    ''' <summary>
    ''' Returns the same radio button as cOPT_ApplyTransient_Ignore on the transient interface, so
    ''' both interfaces act on one control and one Checked state.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

    ''' <summary>
    ''' Also shared with cOPT_ApplyTransient_None on the transient interface, so selecting it
    ''' through either interface clears the other option buttons in its container together.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientNone() As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property

    ''' <summary>
    ''' Each read creates a new RadioButton that is never added to the form, so its Checked value
    ''' starts False, and anything set on it is lost at the next read.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' The common interface's generic special-condition slots map onto this form's pump-specific
    ''' buttons in order: None here, then the off-no-flow and off-with-flow options below.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_None() As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return OPT_SpecialCondition_None
        End Get
    End Property

    ''' <summary>
    ''' Alt1 is answered with the off-no-flow button, which LoadTransientFirstRow also reads
    ''' directly.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return OPT_SpecialCondition_OffNoFlow
        End Get
    End Property

    ''' <summary>
    ''' Alt2 is answered with the off-with-flow button; checking it through the interface makes
    ''' LoadTransientFirstRow write 0 in absolute mode.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return OPT_SpecialCondition_OffWithFlow
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing rather than a control, so any caller that touches Alt3 must test for Nothing
    ''' first or it will throw a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    '---------------------------------Special Windows Specific properties----------------
    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            ' Each of these base-area members builds a new, unparented control on every read, so
            ' two reads give two different objects; setting Text on one and reading another
            ' returns the default empty text.
            Return New RENVEVIAComboBox
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea() As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return New TextBox
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return New UnitComboBox
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea() As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return New TextBox
        End Get
    End Property

    ''' <summary>
    ''' A single property implements members of two interfaces at once, so common and transient code
    ''' both receive the same upstream pipe label.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As Label Implements iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property

    ''' <summary>
    ''' Unlike the upstream label, this one is listed only under the common interface.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property

    ''' <summary>
    ''' A new Button is built on each read and is never placed on the form, so clicks or property
    ''' changes made through it have no visible effect.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants() As Windows.Forms.Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return New Windows.Forms.Button
        End Get
    End Property

    ''' <summary>
    ''' Loss text box and label are both produced fresh per read, so text written to cTXT_Loss
    ''' cannot be read back through a later call.
    ''' </summary>
    Public ReadOnly Property cTXT_Loss() As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return New TextBox
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss() As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return New Label
        End Get
    End Property

    ''' <summary>
    ''' Returns the form's curve graph, so curve-data code draws directly on the visible chart.
    ''' </summary>
    Public ReadOnly Property cGRA_Curve() As RENVEVIAGraph Implements iSpecWinCurveData.cGRA_Curve
        Get
            Return GRA_Curve
        End Get
    End Property

    ''' <summary>
    ''' The getter returns Nothing and the setter ignores its value, so callers must handle a
    ''' missing raw data set and cannot store one here.
    ''' </summary>
    Public Property cTempRawDataObj() As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
        Get
            Return Nothing
        End Get
        Set(ByVal Value As RawDataSet)

        End Set
    End Property

    ''' <summary>
    ''' A new GroupBox per read; hiding or disabling it through the interface changes nothing on
    ''' screen.
    ''' </summary>
    Public ReadOnly Property cFRM_LossModel() As GroupBox Implements iSpecWinCurveData.cFRM_LossModel
        Get
            Return New GroupBox
        End Get
    End Property

    ''' <summary>
    ''' Returns IMG_Equation, the equation picture box declared above, so curve code can set its
    ''' image on the live form.
    ''' </summary>
    Public ReadOnly Property cIMG_Equation() As PictureBox Implements iSpecWinCurveData.cIMG_Equation
        Get
            Return IMG_Equation
        End Get
    End Property

    ''' <summary>
    ''' Both the axis text box and the update button are created anew on each call, so curve code
    ''' gets usable objects but no link back to the form.
    ''' </summary>
    Public ReadOnly Property cTXT_MaxAxisValue() As TextBox Implements iSpecWinCurveData.cTXT_MaxAxisValue
        Get
            Return New TextBox
        End Get
    End Property

    Public ReadOnly Property cBTN_UpdateGraph() As Windows.Forms.Button Implements iSpecWinCurveData.cBTN_UpdateGraph
        Get
            Return New Windows.Forms.Button
        End Get
    End Property

    ''' <summary>
    ''' One property backs three interface members, so curve, transient and common code all reach
    ''' the same FormJctObj instance and see each other's changes to it.
    ''' </summary>
    Public ReadOnly Property cFormJctObj() As JunctionCommon Implements iSpecWinCurveData.cFormJctObj, iCommonJunctionTransientform.cFormJCTObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

    ''' <summary>
    ''' Returns GRD_Constants, the same grid declared above, so curve code edits the constants shown
    ''' on the form.
    ''' </summary>
    Public ReadOnly Property cGRD_Constants() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinCurveData.cGRD_Constants
        Get
            Return GRD_Constants
        End Get
    End Property

#Region "Transient Tab - Command Buttons"
    ''' <summary>
    ''' The transient-model combo box is created fresh on every read, so items added or a selection
    ''' made through it are not kept.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property

    ''' <summary>
    ''' Same control as cOPT_ApplyTransientNone on the common interface; the two names are two
    ''' routes to one button.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_None() As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransient_Ignore() As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

    ''' <summary>
    ''' New on each read and never shown, so its Checked value is always False when read through a
    ''' fresh call.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections() As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' The time-based start option is also read directly by LoadTransientFirstRow, which does
    ''' nothing unless this button is checked.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Time() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Time
        Get
            Return OPT_StartTransient_Time
        End Get
    End Property

    ''' <summary>
    ''' These start-mode buttons are the form's own, so the transient code's choice of start mode is
    ''' whatever the user selected.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Single() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Single
        Get
            Return OPT_StartTransient_Single
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualCyclic() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualCyclic
        Get
            Return OPT_StartTransient_DualCyclic
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualSequential() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualSequential
        Get
            Return OPT_StartTransient_DualSequential
        End Get
    End Property

    ''' <summary>
    ''' From here to the second event, each member hands back a first-event control by reference, so
    ''' transient code can fill, enable or read that event's parameter, operator, value, units and
    ''' object pickers on the form itself.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_FirstEvent() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_FirstEvent
        Get
            Return TAB_Event_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cFRM_EventTab_First() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_EventTab_First
        Get
            Return FRM_EventTab_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventParameter_FirstEvent() As Label Implements iCommonJunctionTransientform.cLBL_EventParameter_FirstEvent
        Get
            Return LBL_EventParameter_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_Operator_FirstEvent() As Label Implements iCommonJunctionTransientform.cLBL_Operator_FirstEvent
        Get
            Return LBL_Operator_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventValue_FirstEvent() As Label Implements iCommonJunctionTransientform.cLBL_EventValue_FirstEvent
        Get
            Return LBL_EventValue_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventFirstObject_FirstEvent() As Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_FirstEvent
        Get
            Return LBL_EventFirstObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventSecondObject_FirstEvent() As Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_FirstEvent
        Get
            Return LBL_EventSecondObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventParameter_FirstEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventParameter_FirstEvent
        Get
            Return CMB_EventParameter_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventOperator_FirstEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventOperator_FirstEvent
        Get
            Return CMB_EventOperator_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cTXT_EventValue_FirstEvent() As TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_FirstEvent
        Get
            Return TXT_EventValue_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' Typed as UnitComboBox, so the event value's units list offers unit-handling members rather
    ''' than only plain combo box behaviour.
    ''' </summary>
    Public ReadOnly Property cCMB_EventValueUnits_FirstEvent() As UnitComboBox Implements iCommonJunctionTransientform.cCMB_EventValueUnits_FirstEvent
        Get
            Return CMB_EventValueUnits_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstObject_FirstEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstObject_FirstEvent
        Get
            Return CMB_EventFirstObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstLocation_FirstEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstLocation_FirstEvent
        Get
            Return CMB_EventFirstLocation_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondObject_FirstEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondObject_FirstEvent
        Get
            Return CMB_EventSecondObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondLocation_FirstEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondLocation_FirstEvent
        Get
            Return CMB_EventSecondLocation_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' The second-event members mirror the first-event set control for control, each returning the
    ''' matching control on the second event tab.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_SecondEvent() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_SecondEvent
        Get
            Return TAB_Event_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cFRM_EventTab_Second() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_EventTab_Second
        Get
            Return FRM_EventTab_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventParameter_SecondEvent() As Label Implements iCommonJunctionTransientform.cLBL_EventParameter_SecondEvent
        Get
            Return LBL_EventParameter_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_Operator_SecondEvent() As Label Implements iCommonJunctionTransientform.cLBL_Operator_SecondEvent
        Get
            Return LBL_Operator_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventValue_SecondEvent() As Label Implements iCommonJunctionTransientform.cLBL_EventValue_SecondEvent
        Get
            Return LBL_EventValue_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventFirstObject_SecondEvent() As Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_SecondEvent
        Get
            Return LBL_EventFirstObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventSecondObject_SecondEvent() As Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_SecondEvent
        Get
            Return LBL_EventSecondObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventParameter_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventParameter_SecondEvent
        Get
            Return CMB_EventParameter_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventOperator_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventOperator_SecondEvent
        Get
            Return CMB_EventOperator_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cTXT_EventValue_SecondEvent() As TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_SecondEvent
        Get
            Return TXT_EventValue_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' Units for the second event value; like its first-event partner it is the live control, not a
    ''' copy.
    ''' </summary>
    Public ReadOnly Property cCMB_EventValueUnits_SecondEvent() As UnitComboBox Implements iCommonJunctionTransientform.cCMB_EventValueUnits_SecondEvent
        Get
            Return CMB_EventValueUnits_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstObject_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstObject_SecondEvent
        Get
            Return CMB_EventFirstObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstLocation_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstLocation_SecondEvent
        Get
            Return CMB_EventFirstLocation_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondObject_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondObject_SecondEvent
        Get
            Return CMB_EventSecondObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondLocation_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondLocation_SecondEvent
        Get
            Return CMB_EventSecondLocation_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' LoadTransientFirstRow reads this Absolute button directly: when it is checked the first grid
    ''' row takes the pump's static value, otherwise the row gets 100.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransient_Absolute() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Absolute
        Get
            Return OPT_AbsoluteTransient_Absolute
        End Get
    End Property

    Public ReadOnly Property cOPT_AbsoluteTransient_Relative() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Relative
        Get
            Return OPT_AbsoluteTransient_Relative
        End Get
    End Property

    ''' <summary>
    ''' From here to the failure members, each property returns the first or second transient tab's
    ''' own page, panel, data grid, edit and graph buttons, and repeat check box.
    ''' </summary>
    Public ReadOnly Property cTAB_TransientData_FirstTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
        Get
            Return TAB_TransientData_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cFRM_TransientTab_FirstTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
        Get
            Return FRM_TransientTab_FirstTransient
        End Get
    End Property

    ''' <summary>
    ''' Returns the first transient data grid; shared code can hand it to LoadTransientFirstRow's
    ''' logic or edit its cells directly.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_FirstTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            Return GRD_TransientData_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            Return BTN_EditTransGrid_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowGraph_FirstTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
        Get
            Return BTN_ShowGraph_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cCHK_RepeatTransient_FirstTransient() As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
        Get
            Return CHK_RepeatTransient_FirstTransient
        End Get
    End Property

    Public ReadOnly Property cTAB_TransientData_SecondTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
        Get
            Return TAB_TransientData_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cFRM_TransientTab_SecondTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
        Get
            Return FRM_TransientTab_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cGRD_TransientData_SecondTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
        Get
            Return GRD_TransientData_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_EditTransGrid_SecondTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
        Get
            Return BTN_EditTransGrid_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowGraph_SecondTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
        Get
            Return BTN_ShowGraph_SecondTransient
        End Get
    End Property

    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient() As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            Return CHK_RepeatTransient_SecondTransient
        End Get
    End Property

    ''' <summary>
    ''' The failure absolute/relative buttons are new unattached RadioButtons on each read, so their
    ''' state never reflects any choice on this form.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            Return New RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' From here down, every closing-transient failure member returns Nothing, so callers must test
    ''' each for Nothing before use.
    ''' </summary>
    Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The opening-transient failure members follow the same rule and also return Nothing on every
    ''' read.
    ''' </summary>
    Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property

#End Region
#End Region

    ''' <summary>
    ''' Writes row 1 of the given transient grid as time 0 in column 1 and a starting value in
    ''' column 2, chosen from the pump's category, speed, control and special-condition options; the
    ''' text is copied as typed, or a fixed "0", "100" or "Undefined" is written instead.
    ''' </summary>
    Private Sub LoadTransientFirstRow(GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        ' Returns at once unless the time-based start is checked, so for single or dual event
        ' starts the grid is left exactly as it was.
        If OPT_StartTransient_Time.Checked = False Then Exit Sub
        With GRD
            ' Paints the whole of row 1 from column 1 to the last column in the system control
            ' colour, setting the seeded row apart from rows the user enters.
            .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = System.Drawing.SystemColors.Control
            ' The starting row is always at time zero, written as the text "0".
            .TextMatrix(1, 1) = "0"
            If OPT_AbsoluteTransient_Absolute.Checked = True Then  'first line of the transient grid will contain the static options selected
                ' An off condition, with or without flow, overrides category and speed, so the
                ' starting value is 0 even if a speed or setpoint is typed.
                If OPT_SpecialCondition_OffNoFlow.Checked = True Or OPT_SpecialCondition_OffWithFlow.Checked = True Then
                    .TextMatrix(1, 2) = "0"
                ElseIf OPT_Category_Centrifugal.Checked = True Or OPT_Category_Fan.Checked = True Then  'checked for variables stored with varno of 0 (centrifugal) and varno of 4 (fan)
                    ' With fixed speed the value comes from the speed box; for example an
                    ' Absolute, Centrifugal, fixed-speed pump with TXT_Speed "85" gets row 1 as 0
                    ' and 85.
                    If OPT_Speed_Fixed.Checked = True Then
                        ' IsNumeric passes the text through unparsed, so "85.0" stays "85.0" in
                        ' the grid rather than becoming 85.
                        If IsNumeric(TXT_Speed.Text) Then
                            .TextMatrix(1, 2) = TXT_Speed.Text
                        ElseIf TXT_Speed.Text = "" Then
                            .TextMatrix(1, 2) = "100"
                        Else
                            ' Text that is present but not numeric, such as "fast", gives the
                            ' literal "Undefined" marker instead of a number.
                            .TextMatrix(1, 2) = "Undefined"
                        End If
                    Else
                        ' When speed is not fixed and the pump is controlled on volumetric or mass
                        ' flow, the starting value comes from the control setpoint.
                        If OPT_ControlType_VolumetricFlow.Checked = True Or OPT_ControlType_MassFlow.Checked Then  'checked for variables stored with varno of 0 (centrifugal) and varno of 4 (fan)
                            If OPT_SpecialCondition_OffNoFlow.Checked = True Then  '(Enabled when stored as varno (0 or 4) and Special = 0 or 2 --- See cTotalCurveData)
                                .TextMatrix(1, 2) = "0"
                            Else  'checked for variables stored with varno of 1 (flow = control point) and varno of 2 (flom = control point)
                                ' A numeric setpoint such as "120" is copied as typed; any other
                                ' text becomes "Undefined", and unlike the speed box an empty
                                ' setpoint is not replaced by 100.
                                If IsNumeric(TXT_ControlSetpoint.Text) Then
                                    .TextMatrix(1, 2) = TXT_ControlSetpoint.Text
                                Else
                                    .TextMatrix(1, 2) = "Undefined"
                                End If
                            End If
                        ElseIf IsNumeric(TXT_ControlSetpoint.Text) Then
                            .TextMatrix(1, 2) = TXT_ControlSetpoint.Text
                        Else
                            .TextMatrix(1, 2) = ("Undefined")
                        End If
                    End If
                ElseIf OPT_Category_PAT.Checked Then
                    .TextMatrix(1, 2) = "100"
                Else
                    If OPT_SpecialCondition_OffNoFlow.Checked = True Then
                        .TextMatrix(1, 2) = "0"
                    Else
                        ' With no category option checked, the assigned flow or pressure box
                        ' supplies the value; e.g. "50" gives row 1 as 0 and 50.
                        If IsNumeric(TXT_AssignedFlowPressure.Text) Then  'default data when first opened is not numeric so add some code to handle it
                            .TextMatrix(1, 2) = TXT_AssignedFlowPressure.Text
                        Else
                            .TextMatrix(1, 2) = ("Undefined")
                        End If
                    End If
                End If
            Else
                ' In relative mode the value is always 100 regardless of category, speed or
                ' special condition.
                .TextMatrix(1, 2) = "100"
            End If
        End With
    End Sub

End Class
