' Exposes the valve form's controls and data fields through the common junction, curve-data,
' transient, optimization and filling/draining interfaces, so shared code can drive this form
' without knowing its concrete type. Nearly every member is a thin pass-through: getters return a
' control or field of the form, and setters write straight back to that field. Reads and writes
' through any interface therefore act on the same state the form's own code uses. Several
' interface members map to one field, such as the upstream pipe label and the junction object,
' which keeps all interface views in step. A few members return Nothing or a new control that is
' not on the form, so shared code reaching them gets no on-form control.
Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform, iSpecWinOptimization, iFillingDraining

    ''' <summary>
    ''' Help and guide buttons are declared WithEvents, so methods in the class can handle their
    ''' Click events with Handles clauses. Assigning a new Button to one of these fields moves those
    ''' handlers from the old instance to the new one.
    ''' </summary>
    Public WithEvents BTN_XTHelp As Button
    Public WithEvents BTN_CharacteristicSourceHelp As Button
    Public WithEvents BTN_ValveIDHelp As Button
    Public WithEvents BTN_FLFDHelp As Button
    Public WithEvents BTN_BasisAreaHelp As Button
    Public WithEvents BTN_RestrictedHelp As Button
    Public WithEvents BTN_XTGuide As Button
    Public WithEvents LBL_CharDataSource As Label
    ''' <summary>
    ''' Group box and inputs for the gas temperature and CdA values, each with its unit selector.
    ''' Because they are Public and WithEvents, other code can read or replace them directly, and
    ''' Handles clauses follow the current instance.
    ''' </summary>
    Public WithEvents FRM_FillingDrainingVentProperties As GroupBox
    Public WithEvents TXT_FillingDrainingGasTemperature As TextBox
    Public WithEvents CMB_FillingDrainingGasTemperatureUnits As UnitComboBox
    Public WithEvents TXT_FillingDrainingGasCdA As TextBox
    Public WithEvents CMB_FillingDrainingGasCdAUnits As UnitComboBox

    ''' <summary>
    ''' Auto-implemented flag that is False until set. Being Private, it can only be changed from
    ''' inside Valve_Form.
    ''' </summary>
    Private Property IsLoadingUnits As Boolean



#Region "Interface Implementation"

    ''' <summary>
    ''' MyClass binds the call to Valve_Form's own SetupFormBeforeLoad, so an override in a derived
    ''' class is not reached through this interface member.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        MyClass.SetupFormBeforeLoad()
    End Sub


    ''' <summary>
    ''' Pass-through to the form's JumpToPipeIndex with no separate copy, so a value written here is
    ''' exactly what the form reads, and the reverse.
    ''' </summary>
    Public Property cJumpToPipeIndex As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return MyClass.JumpToPipeIndex
        End Get
        Set(value As Integer)
            MyClass.JumpToPipeIndex = value
        End Set
    End Property


    ''' <summary>
    ''' Same pass-through pattern as cJumpToPipeIndex, for the junction index.
    ''' </summary>
    Public Property cJumpToJctIndex As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return MyClass.JumpToJctIndex
        End Get
        Set(value As Integer)
            MyClass.JumpToJctIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the form's own combo box instance, so items or a selection changed by shared code
    ''' appear on the form at once.
    ''' </summary>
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
    ''' Reads and writes the form's CurrentJctIndex directly. Shared code that sets it changes which
    ''' junction index the form itself sees.
    ''' </summary>
    Public Property cCurrentJctIndex As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return MyClass.CurrentJctIndex
        End Get
        Set(value As Integer)
            MyClass.CurrentJctIndex = value
        End Set
    End Property

    ''' <summary>
    ''' FormUsage is stored only on the form. Setting it here has the same effect as the form
    ''' setting it itself.
    ''' </summary>
    Public Property cFormUsage As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return MyClass.FormUsage
        End Get
        Set(value As GlobalDeclarations.specwinUsageEnum)
            MyClass.FormUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the reference to the given string in the form's RawDataFileName. A Nothing value
    ''' passes through unchanged.
    ''' </summary>
    Public Property cRawDataFileName As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return MyClass.RawDataFileName
        End Get
        Set(value As String)
            MyClass.RawDataFileName = value
        End Set
    End Property


    ''' <summary>
    ''' From here on, read-only getters hand out the form's live controls. Shared code changes their
    ''' Text, Checked, Enabled or Visible state on the real control rather than on a copy.
    ''' </summary>
    Public ReadOnly Property cTXT_JctNumber As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return MyClass.TXT_JctNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_DefaultIconSize As CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return MyClass.CHK_DefaultIconSize
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayName As CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            Return MyClass.CHK_DisplayName
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayNumber As CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return MyClass.CHK_DisplayNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_ElevationSame As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return MyClass.CHK_ElevationSame
        End Get
    End Property

    Public ReadOnly Property cCMB_ElevationUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_ElevationUnits
        Get
            Return MyClass.CMB_ElevationUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_IconSize As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_IconSize
        Get
            Return MyClass.CMB_IconSize
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialPressureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return MyClass.CMB_InitialPressureUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialTemperatureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return MyClass.CMB_InitialTemperatureUnits
        End Get
    End Property

    ''' <summary>
    ''' Private explicit implementation, reachable only through an iCommonJunctionTransientform
    ''' reference. It returns the same FormJctObj as cFormJctObj, so every interface sees one
    ''' junction object.
    ''' </summary>
    Private ReadOnly Property iCommonJunctionTransientform_cFormJCTObj As JunctionCommon Implements iCommonJunctionTransientform.cFormJCTObj
        Get
            Return MyClass.FormJctObj
        End Get
    End Property

    Public ReadOnly Property cFRM_Icon As GroupBox Implements iCommonJunctionForm.cFRM_Icon
        Get
            Return MyClass.FRM_Icon
        End Get
    End Property

    Public ReadOnly Property cIMG_Icon As PictureBox Implements iCommonJunctionForm.cIMG_Icon
        Get
            Return MyClass.IMG_Icon
        End Get
    End Property

    Public ReadOnly Property cLBL_IconSize As Label Implements iCommonJunctionForm.cLBL_IconSize
        Get
            Return MyClass.LBL_IconSize
        End Get
    End Property

    Public ReadOnly Property cLBL_InitialTemperature As Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return MyClass.LBL_InitialTemperature
        End Get
    End Property

    ''' <summary>
    ''' cTab_Specs maps to the form's TAB_Notes page. Shared code addressing the specifications tab
    ''' therefore works on that page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return MyClass.TAB_Notes
        End Get
    End Property

    Public ReadOnly Property cTXT_DesignFactorJct As TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return MyClass.TXT_DesignFactorJct
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation As TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            Return MyClass.TXT_Elevation
        End Get
    End Property

    Public ReadOnly Property cTXT_ElevationOut As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return MyClass.TXT_ElevationOut
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure As TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return MyClass.TXT_InitialPressure
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature As TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return MyClass.TXT_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes As TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return MyClass.TXT_Notes
        End Get
    End Property

    ''' <summary>
    ''' The head and pressure radio buttons select how the initial pressure is entered. Both map to
    ''' the form's own option buttons, so checking one through the interface unchecks the other on
    ''' the form.
    ''' </summary>
    Public ReadOnly Property cOPT_InitialPressureHead As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return MyClass.OPT_InitialPressure_Head
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressurePressure As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return MyClass.OPT_InitialPressure_Pressure
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientIgnore As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return MyClass.OPT_ApplyTransient_Ignore
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientNone As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return MyClass.OPT_ApplyTransient_None
        End Get
    End Property

    ''' <summary>
    ''' Each read creates a new RadioButton that is not placed on the form. Setting Checked on it
    ''' changes nothing visible, and two reads return different objects, so no state carries over
    ''' between calls.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_None As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return MyClass.OPT_SpecialCondition_None
        End Get
    End Property

    ''' <summary>
    ''' The first alternate special condition maps to the form's Closed option. Of the four
    ''' special-condition members, only this one and cOPT_SpecialCondition_None are backed by
    ''' controls on the form.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return MyClass.OPT_SpecialCondition_Closed
        End Get
    End Property

    ''' <summary>
    ''' As with cOPT_ApplyTransientInfinitePipe, every read returns a fresh RadioButton that is not
    ''' on the form.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt2 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New RadioButton()
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, so code using iCommonJunctionForm must check for Nothing before touching
    ''' this radio button.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return MyClass.CMB_BaseAreaType
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return MyClass.TXT_UserBaseArea
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return MyClass.CMB_UserBaseAreaUnits
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return MyClass.TXT_BaseArea
        End Get
    End Property

    ''' <summary>
    ''' One property serves both iCommonJunctionTransientform and iCommonJunctionForm. The private
    ''' iSpecWinOptimization member below reads the same field, so all three interfaces return the
    ''' same label.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream As Label Implements iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return MyClass.LBL_ConnectedPipe_Downstream
        End Get
    End Property

    Public ReadOnly Property cBTN_Constants As Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return MyClass.BTN_Constants
        End Get
    End Property

    Public ReadOnly Property cTXT_Loss As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return MyClass.TXT_Loss
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return MyClass.LBL_Loss
        End Get
    End Property

    ''' <summary>
    ''' Returns the form's graph control, so curve code draws directly onto the graph the user sees.
    ''' </summary>
    Public ReadOnly Property cGRA_Curve As RENVEVIAGraph Implements iSpecWinCurveData.cGRA_Curve
        Get
            Return MyClass.GRA_Curve
        End Get
    End Property

    ''' <summary>
    ''' The setter stores the given reference itself, so a RawDataSet assigned by curve code becomes
    ''' the form's own working TempRawDataObj.
    ''' </summary>
    Public Property cTempRawDataObj As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
        Get
            Return MyClass.TempRawDataObj
        End Get
        Set(value As RawDataSet)
            MyClass.TempRawDataObj = value
        End Set
    End Property

    Public ReadOnly Property cFRM_LossModel As GroupBox Implements iSpecWinCurveData.cFRM_LossModel
        Get
            Return MyClass.FRM_LossModel
        End Get
    End Property

    Public ReadOnly Property cIMG_Equation As PictureBox Implements iSpecWinCurveData.cIMG_Equation
        Get
            Return MyClass.IMG_Equation
        End Get
    End Property

    Public ReadOnly Property cTXT_MaxAxisValue As TextBox Implements iSpecWinCurveData.cTXT_MaxAxisValue
        Get
            Return MyClass.TXT_MaxAxisValue
        End Get
    End Property

    Public ReadOnly Property cBTN_UpdateGraph As Button Implements iSpecWinCurveData.cBTN_UpdateGraph
        Get
            Return MyClass.BTN_UpdateGraph
        End Get
    End Property

    ''' <summary>
    ''' Satisfies both iSpecWinCurveData and iCommonJunctionForm with the form's FormJctObj, so
    ''' curve code and common junction code edit the same object.
    ''' </summary>
    Public ReadOnly Property cFormJctObj As JunctionCommon Implements iSpecWinCurveData.cFormJctObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return MyClass.FormJctObj
        End Get
    End Property

    Public ReadOnly Property cGRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinCurveData.cGRD_Constants
        Get
            Return MyClass.GRD_Constants
        End Get
    End Property

    ''' <summary>
    ''' Exposes the loss multiplier grid only to optimization code through iSpecWinOptimization.
    ''' </summary>
    Public ReadOnly Property cGRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinOptimization.cGRD_LossMultiplier
        Get
            Return MyClass.GRD_LossMultiplier
        End Get
    End Property

    ''' <summary>
    ''' This property is settable. Assigning replaces the form's CMB_MultiplierDiameterUnits field,
    ''' so later reads by the form and through this property return the new combo box.
    ''' </summary>
    Public Property cCMB_MultiplierDiameterUnits As UnitComboBox Implements iSpecWinOptimization.cCMB_MultiplierDiameterUnits
        Get
            Return MyClass.CMB_MultiplierDiameterUnits
        End Get
        Set(value As UnitComboBox)
            MyClass.CMB_MultiplierDiameterUnits = value
        End Set
    End Property

    ''' <summary>
    ''' As with the diameter units combo, the setter replaces the form's LBL_OptionalColor field
    ''' rather than copying any of its properties.
    ''' </summary>
    Public Property cLBL_OptionalColor As Label Implements iSpecWinOptimization.cLBL_OptionalColor
        Get
            Return MyClass.LBL_OptionalColor
        End Get
        Set(value As Label)
            MyClass.LBL_OptionalColor = value
        End Set
    End Property

    ''' <summary>
    ''' Private, so only iSpecWinOptimization callers can reach it. Its setter replaces
    ''' LBL_ConnectedPipe_Upstream, which the public cLBL_ConnectedPipe_Upstream then also returns.
    ''' </summary>
    Private Property iSpecWinOptimization_cLBL_ConnectedPipe_Upstream As Label Implements iSpecWinOptimization.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(value As Label)
            LBL_ConnectedPipe_Upstream = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing. Code reaching the transient model combo through
    ''' iCommonJunctionTransientform must check for Nothing before using it.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' These map to the same form controls as cOPT_ApplyTransientNone and cOPT_ApplyTransientIgnore
    ''' on iCommonJunctionForm, so both interfaces see one checked state.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_None As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return MyClass.OPT_ApplyTransient_None
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransient_Ignore As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return MyClass.OPT_ApplyTransient_Ignore
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, unlike the None and Ignore options above, so callers must check for Nothing
    ''' before using this option.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The four start-transient options map to the form's own radio buttons. Transient code reads
    ''' and sets which start mode is checked on the live controls.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Time As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Time
        Get
            Return MyClass.OPT_StartTransient_Time
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_Single As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Single
        Get
            Return MyClass.OPT_StartTransient_Single
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualCyclic As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualCyclic
        Get
            Return MyClass.OPT_StartTransient_DualCyclic
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualSequential As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualSequential
        Get
            Return MyClass.OPT_StartTransient_DualSequential
        End Get
    End Property

    ''' <summary>
    ''' The first-event tab page and its panel are returned as-is, so transient code can show, hide
    ''' or enable the whole first-event area at once.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_FirstEvent As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_FirstEvent
        Get
            Return MyClass.TAB_Event_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cFRM_EventTab_First As Panel Implements iCommonJunctionTransientform.cFRM_EventTab_First
        Get
            Return MyClass.FRM_EventTab_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' Labels for the first event's parameter, operator, value and two objects. Transient code can
    ''' change their text or visibility to match the chosen parameter.
    ''' </summary>
    Public ReadOnly Property cLBL_EventParameter_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_EventParameter_FirstEvent
        Get
            Return MyClass.LBL_EventParameter_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_Operator_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_Operator_FirstEvent
        Get
            Return MyClass.LBL_Operator_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventValue_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_EventValue_FirstEvent
        Get
            Return MyClass.LBL_EventValue_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventFirstObject_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_FirstEvent
        Get
            Return MyClass.LBL_EventFirstObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventSecondObject_FirstEvent As Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_FirstEvent
        Get
            Return MyClass.LBL_EventSecondObject_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' Parameter and operator combos for the first event. Their items and selection are shared with
    ''' the form, since these are the form's own instances.
    ''' </summary>
    Public ReadOnly Property cCMB_EventParameter_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventParameter_FirstEvent
        Get
            Return MyClass.CMB_EventParameter_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventOperator_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventOperator_FirstEvent
        Get
            Return MyClass.CMB_EventOperator_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' The text box and unit combo together give the first event's trigger value and its units.
    ''' </summary>
    Public ReadOnly Property cTXT_EventValue_FirstEvent As TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_FirstEvent
        Get
            Return MyClass.TXT_EventValue_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventValueUnits_FirstEvent As UnitComboBox Implements iCommonJunctionTransientform.cCMB_EventValueUnits_FirstEvent
        Get
            Return MyClass.CMB_EventValueUnits_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' Object and location combos for the first event, also the form's live instances.
    ''' </summary>
    Public ReadOnly Property cCMB_EventFirstObject_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstObject_FirstEvent
        Get
            Return MyClass.CMB_EventFirstObject_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstLocation_FirstEvent As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstLocation_FirstEvent
        Get
            Return MyClass.CMB_EventFirstLocation_FirstEvent
        End Get
    End Property

#End Region

End Class
