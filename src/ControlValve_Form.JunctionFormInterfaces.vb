' Exposes the control-valve junction form's controls and state to shared junction code through the
' two common junction-form interfaces, and decides when the valve's rate-limit controls may be
' used. Most interface members are read-only properties that hand back a control of this form, so
' code holding the interface reads and changes the form directly. A few members instead build a
' new control on every read that is never placed on the form. Index, usage and current-junction
' properties pass values straight through to fields of the partial class. The rate-limit routine
' first enables or disables the rate-limit frame from the loss-model choice, then may clear the
' rate checkboxes and disable the frame again depending on valve type and failure actions.
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.Math
Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform

    ''' <summary>
    ''' Declared WithEvents so handlers in the partial class can attach with Handles clauses; the
    ''' second-transient grid property further down returns this same instance to transient code.
    ''' </summary>
    Public WithEvents GRD_ControlTransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    ''' <summary>
    ''' Returned through the interface as the third alternative special condition; WithEvents lets
    ''' Handles clauses in the class react when its checked state changes.
    ''' </summary>
    Public WithEvents OPT_SpecialCondition_NeverControl As System.Windows.Forms.RadioButton

#Region "Interface Implementation: iCommonJunctionForm"
    ''' <summary>
    ''' Called through the interface before the form loads; it only forwards to the form's own
    ''' SetupFormBeforeLoad, so any preparation work belongs there rather than here.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub
    ''' <summary>
    ''' Passes the pipe index straight through to the JumpToPipeIndex field with no range check, so
    ''' whatever a caller stores is exactly what later reads return.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal Value As Integer)
            Me.JumpToPipeIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' Same pass-through as the pipe index, for JumpToJctIndex; nothing is validated on set.
    ''' </summary>
    Public Property cJumpToJctIndex() As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal Value As Integer)
            Me.JumpToJctIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' The combo box itself is returned, not its selection, so callers can fill its item list as
    ''' well as read or change the selected entry.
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
    ''' Reads and writes CurrentJctIndex directly, so the form and interface callers always see the
    ''' same value; there is no copy to fall out of step.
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
    ''' The getter returns whatever was last assigned to FormUsage, which is the enum's default
    ''' value until something sets it.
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
    ''' Assignments are discarded and reads return an empty string, so no file name can be stored on
    ''' this form through the interface.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' The junction number box is handed out itself rather than its text, so callers can both read
    ''' the number and change what is shown.
    ''' </summary>
    Public ReadOnly Property cTXT_JctNumber() As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JCTNumber
        End Get
    End Property
    Public ReadOnly Property cCHK_DefaultIconSize() As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property
    Public ReadOnly Property cCHK_DisplayName() As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property
    Public ReadOnly Property cCHK_DisplayNumber() As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property
    Public ReadOnly Property cCHK_ElevationSame() As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return CHK_ElevationSame
        End Get
    End Property
    ''' <summary>
    ''' Unit combo boxes come back as the form's own controls; changing the selected unit through
    ''' the interface changes what the user sees on the form.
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
    ''' One property satisfies the junction-object member of both interfaces, so general and
    ''' transient callers work on the same FormJctObj instance.
    ''' </summary>
    Public ReadOnly Property cFormJCTObj() As JunctionCommon Implements iCommonJunctionTransientform.cFormJCTObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property
    Public ReadOnly Property cFRM_Icon() As System.Windows.Forms.GroupBox Implements iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property
    Public ReadOnly Property cIMG_Icon() As System.Windows.Forms.PictureBox Implements iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property
    Public ReadOnly Property cLBL_IconSize() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property
    Public ReadOnly Property cLBL_InitialTemperature() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property
    ''' <summary>
    ''' Callers asking the interface for the specs tab receive the form's notes tab page, TAB_Notes.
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
    Public ReadOnly Property cTXT_ElevationOut() As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return TXT_ElevationOut
        End Get
    End Property
    ''' <summary>
    ''' Initial pressure box; whether its value is read as head or pressure follows the two radio
    ''' buttons exposed just below it.
    ''' </summary>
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
    Public ReadOnly Property cOPT_InitialPressureHead() As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property
    Public ReadOnly Property cOPT_InitialPressurePressure() As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property
    ''' <summary>
    ''' This property and cOPT_ApplyTransient_Ignore in the transient region return the same radio
    ''' button, so both interfaces share one checked state; the two None properties likewise share
    ''' OPT_ApplyTransient_None.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientNone() As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property
    ''' <summary>
    ''' Each read builds a new RadioButton that is not placed on the form; setting Checked on it has
    ''' no visible effect, and two reads never return the same instance, so a value set through one
    ''' read is gone by the next.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return OPT_SpecialCondition_None
        End Get
    End Property
    ''' <summary>
    ''' The three alternative special-condition slots map, in order, to the Closed, NoControl and
    ''' NeverControl radio buttons, while the None slot maps to OPT_SpecialCondition_None.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return OPT_SpecialCondition_Closed
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return OPT_SpecialCondition_NoControl
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return OPT_SpecialCondition_NeverControl
        End Get
    End Property
    ''' <summary>
    ''' Like the infinite-pipe option, each base-area member from here through cTXT_BaseArea creates
    ''' a fresh control off the form on every read, so text, items or units written to it are not
    ''' kept.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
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
    ''' Implements the upstream label member of both interfaces, whereas the downstream label
    ''' property below implements the general junction interface alone.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property
    ''' <summary>
    ''' A new Button on every read; handlers attached to it or settings made on it affect only that
    ''' instance and never reach the form.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants() As System.Windows.Forms.Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return New Button
        End Get
    End Property
    ''' <summary>
    ''' The loss text box and its label are the form's own controls, so hiding or relabelling them
    ''' through the interface changes this form's loss entry directly.
    ''' </summary>
    Public ReadOnly Property cTXT_Loss() As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return TXT_Loss
        End Get
    End Property
    Public ReadOnly Property cLBL_Loss() As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return LBL_Loss
        End Get
    End Property
#End Region
#Region "Interface Implementation: iCommonJunctionTransientForm"
    ''' <summary>
    ''' New combo box on every read, not on the form; any item list or selection set through it is
    ''' lost along with the instance.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransient_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransient_Ignore() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property
    ''' <summary>
    ''' The no-reflections option is likewise a fresh RadioButton per read, kept off the form.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return New RadioButton
        End Get
    End Property
    ''' <summary>
    ''' The four start-transient options come back as the form's own radio buttons, so a checked
    ''' state set through the interface shows on the form and the group's mutual exclusion applies.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Time() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Time
        Get
            Return OPT_StartTransient_Time
        End Get
    End Property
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
    ''' First-event members return the tab page, panel, labels, combo boxes and value text box of
    ''' the first event tab, giving callers direct access to every field of that event's definition.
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
    Public ReadOnly Property cLBL_EventParameter_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventParameter_FirstEvent
        Get
            Return LBL_EventParameter_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_Operator_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_Operator_FirstEvent
        Get
            Return LBL_Operator_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventValue_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventValue_FirstEvent
        Get
            Return LBL_EventValue_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventFirstObject_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_FirstEvent
        Get
            Return LBL_EventFirstObject_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventSecondObject_FirstEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_FirstEvent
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
    Public ReadOnly Property cTXT_EventValue_FirstEvent() As System.Windows.Forms.TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_FirstEvent
        Get
            Return TXT_EventValue_FirstEvent
        End Get
    End Property
    ''' <summary>
    ''' The value units control is a UnitComboBox, unlike the other first-event combo boxes, which
    ''' are RENVEVIAComboBox.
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
    ''' Second-event members mirror the first-event block member for member, each returning the
    ''' matching control on the second event tab, so a change to one block normally needs the same
    ''' change in the other.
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
    Public ReadOnly Property cLBL_EventParameter_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventParameter_SecondEvent
        Get
            Return LBL_EventParameter_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_Operator_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_Operator_SecondEvent
        Get
            Return LBL_Operator_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventValue_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventValue_SecondEvent
        Get
            Return LBL_EventValue_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventFirstObject_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_SecondEvent
        Get
            Return LBL_EventFirstObject_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventSecondObject_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_SecondEvent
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
    Public ReadOnly Property cTXT_EventValue_SecondEvent() As System.Windows.Forms.TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_SecondEvent
        Get
            Return TXT_EventValue_SecondEvent
        End Get
    End Property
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
    ''' Absolute or relative choice for the control transient data; the failure transient has its
    ''' own separate pair further down.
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
    ''' Interface names drop the Control prefix used by the form's own controls: TransientData maps
    ''' to ControlTransientData, EditTransGrid to EditControlTransGrid, ShowGraph to
    ''' ShowControlGraph and RepeatTransient to RepeatControlTransient.
    ''' </summary>
    Public ReadOnly Property cTAB_TransientData_FirstTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
        Get
            Return TAB_ControlTransientData_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_FirstTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
        Get
            Return FRM_ControlTransientTab_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' The grid itself is returned, so code that fills or edits it through the interface writes
    ''' directly into the form's first control-transient table.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_FirstTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            Return GRD_ControlTransientData_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            Return BTN_EditControlTransGrid_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_FirstTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
        Get
            Return BTN_ShowControlGraph_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' Repeat checkbox for the first control transient; the second transient has its own checkbox
    ''' below, so the two repeat settings are independent.
    ''' </summary>
    Public ReadOnly Property cCHK_RepeatTransient_FirstTransient() As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
        Get
            Return CHK_RepeatControlTransient_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cTAB_TransientData_SecondTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
        Get
            Return TAB_ControlTransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_SecondTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
        Get
            Return FRM_ControlTransientTab_SecondTransient
        End Get
    End Property
    ''' <summary>
    ''' Returns the WithEvents grid declared at the top of this file.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_SecondTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
        Get
            Return GRD_ControlTransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_EditTransGrid_SecondTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
        Get
            Return BTN_EditControlTransGrid_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_SecondTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
        Get
            Return BTN_ShowControlGraph_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient() As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            Return CHK_RepeatControlTransient_SecondTransient
        End Get
    End Property
    ''' <summary>
    ''' Failure-transient members cover a closing tab and an opening tab, each with tab page, panel,
    ''' grid, edit button and graph button, but no repeat checkbox, unlike the control-transient
    ''' tabs.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            Return OPT_AbsoluteTransientFailure_Absolute
        End Get
    End Property
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
        Get
            Return OPT_AbsoluteTransientFailure_Relative
        End Get
    End Property
    Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
        Get
            Return TAB_FailureTransientData_ClosingTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
        Get
            Return FRM_FailureTransientTab_ClosingTransient
        End Get
    End Property
    Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
        Get
            Return GRD_FailureTransientData_ClosingTransient
        End Get
    End Property
    ''' <summary>
    ''' Edit and graph buttons are the form's own, so handlers attached through the interface
    ''' respond to the user's clicks on this form.
    ''' </summary>
    Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            Return BTN_EditFailureTransGrid_ClosingTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
        Get
            Return BTN_ShowFailureGraph_ClosingTransient
        End Get
    End Property
    Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
        Get
            Return TAB_FailureTransientData_OpeningTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
        Get
            Return FRM_FailureTransientTab_OpeningTransient
        End Get
    End Property
    Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
        Get
            Return GRD_FailureTransientData_OpeningTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            Return BTN_EditFailureTransGrid_OpeningTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
        Get
            Return BTN_ShowFailureGraph_OpeningTransient
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Private auto-implemented flag; it holds False until something in the class sets it.
    ''' </summary>
    Private Property IsLoadingUnits() As Boolean

    ''' <summary>
    ''' Decides whether the rate-limit frame is usable in two steps. Step one follows the loss model
    ''' only and leaves the rate checkboxes untouched. Step two can only disable: for PRV, PSV and
    ''' FCV valves it clears both rate checkboxes and disables the frame unless the required failure
    ''' actions are chosen. Because step two never re-enables, a frame turned off in step one stays
    ''' off. Valve types other than these three skip step two, so their frame state is set by the
    ''' loss model alone.
    ''' </summary>
    Private Sub EnableRatesBasedOnTypesAndFailureActions()

        ' The frame is enabled (third argument True) when the Cv or constant-Kv loss option is
        ' checked, otherwise disabled. Or evaluates both sides, which does no harm since both are
        ' plain property reads. Example: KvConstant checked and Cv unchecked gives False Or True,
        ' so the frame is enabled.
        If OPT_Loss_Cv.Checked = True Or OPT_Loss_KvConstant.Checked = True Then
            EnableControlsInContainer(Me, Me.FRM_RateLimits, True, False, True)
        Else
            EnableControlsInContainer(Me, Me.FRM_RateLimits, False, False, True)
        End If

        ' Not A Or Not B equals Not (A And B): the frame survives only when the inlet failure
        ' action is open fully and the outlet failure action is close. Example: inlet OpenFully
        ' checked, outlet Close unchecked gives False Or True = True, so both checkboxes are
        ' cleared and the frame disabled.
        If OPT_ValveType_PRV.Checked Then
            If Not OPT_FailureInlet_OpenFully.Checked Or Not OPT_FailureOutlet_Close.Checked Then
                ' Unchecking before disabling means a disabled frame never keeps a rate request
                ' active; the cleared values are not restored if the failure actions are later
                ' changed back.
                CHK_ApplyClosingRate.Checked = False
                CHK_ApplyOpeningRate.Checked = False
                ' Uses the same third argument False as the disabled branch of step one, so the
                ' frame ends in the same state as when the loss model rules rates out.
                EnableControlsInContainer(Me, Me.FRM_RateLimits, False, False, True)
            End If
        ElseIf OPT_ValveType_PSV.Checked Then
            If Not OPT_FailureInlet_Close.Checked Or Not OPT_FailureOutlet_OpenFully.Checked Then
                CHK_ApplyClosingRate.Checked = False
                CHK_ApplyOpeningRate.Checked = False
                EnableControlsInContainer(Me, Me.FRM_RateLimits, False, False, True)
            End If
        ElseIf OPT_ValveType_FCV.Checked Then
            If Not OPT_FailureInlet_OpenFully.Checked Then
                CHK_ApplyClosingRate.Checked = False
                CHK_ApplyOpeningRate.Checked = False
                EnableControlsInContainer(Me, Me.FRM_RateLimits, False, False, True)
            End If
        End If
    End Sub
End Class
