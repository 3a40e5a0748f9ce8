' Lets shared junction-editing code drive this branch editor through the iCommonJunctionForm and
' iCommonJunctionTransientform interfaces, without knowing the form's concrete controls. Each
' c-prefixed member does one of three things: it passes straight through to a control or state
' member of the form, it returns a newly built control that is never placed on the form, or it
' returns Nothing. Reads and writes through the pass-through members act on the live form, so the
' shared code and the form's own handlers see the same objects and values. Newly built controls
' give callers something to set without error, but nothing done to them reaches the screen, and
' each read yields a different instance. Callers have to handle the Nothing results themselves.
Partial Friend Class Branch_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

    ''' <summary>
    ''' The design alert controls are declared WithEvents, so Handles clauses in the class stay
    ''' bound to whatever instance is currently assigned. Assigning a new object to one of these
    ''' fields unhooks the handlers from the old object and hooks them to the new one.
    ''' </summary>
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    ''' <summary>
    ''' These fields are Public, so other code can reach the design alert list and its buttons
    ''' directly, without going through the interface members below.
    ''' </summary>
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox

#Region "Common form overrides and attributes"
    ''' <summary>
    ''' Both are Private and neither is exposed through the interface members in this class.
    ''' </summary>
    Private Property tt As System.Windows.Forms.ToolTip
    Private Property IsLoading As Boolean

    ''' <summary>
    ''' Forwards to SetupFormBeforeLoad and adds no step of its own. Whatever order that routine
    ''' needs relative to showing the form therefore applies equally to callers of the interface.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub
    ''' <summary>
    ''' Pure pass-through to JumpToPipeIndex with no copy kept here. If a caller writes 3, a later
    ''' read returns 3, and form code reading JumpToPipeIndex directly also sees 3.
    ''' </summary>
    Public Property cJumpToPipeIndex As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Pass-through to JumpToJctIndex, with the same no-copy behaviour as cJumpToPipeIndex.
    ''' </summary>
    Public Property cJumpToJctIndex As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(value As Integer)
            JumpToJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the form's own CMB_CustomList rather than a copy, so items added or a selection made
    ''' through the interface appear on screen at once.
    ''' </summary>
    Public ReadOnly Property cCMB_CustomList As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
        Get
            Return CMB_CustomList
        End Get
    End Property
    ''' <summary>
    ''' Returns the live CMB_Name, so shared code reads and changes the name selection that the user
    ''' sees.
    ''' </summary>
    Public ReadOnly Property cCMB_Name As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property
    ''' <summary>
    ''' Pass-through to CurrentJctIndex. Shared code and this form always agree on which junction
    ''' index is current, because both touch the same member.
    ''' </summary>
    Public Property cCurrentJctIndex As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(value As Integer)
            CurrentJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Pass-through to FormUsage, so a usage value written by the caller is the one the form's own
    ''' logic reads.
    ''' </summary>
    Public Property cFormUsage As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = value
        End Set
    End Property
    ''' <summary>
    ''' The getter always returns an empty string, and the setter discards its value. If a caller
    ''' writes "a.dat" and then reads the property, it gets "" back, so code that relies on a raw
    ''' data file name from this form receives an empty string.
    ''' </summary>
    Public Property cRawDataFileName As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return ""
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>
    ''' Returns the form's live junction number box, so text read or written here is what the user
    ''' sees.
    ''' </summary>
    Public ReadOnly Property cTXT_JctNumber As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property

    ''' <summary>
    ''' The display checkboxes below are the form's own controls. Checking one through the interface
    ''' changes the on-screen state and raises that control's events like a user click would.
    ''' </summary>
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
    ''' Each read builds a new CheckBox that belongs to no form. If a caller sets Checked to True on
    ''' one read, a second read returns a different, fresh instance, so the setting is not retained.
    ''' </summary>
    Public ReadOnly Property cCHK_ElevationSame As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return New CheckBox()
        End Get
    End Property
    ''' <summary>
    ''' The unit combos are the live controls, so a unit chosen through the interface is the one the
    ''' form uses when it reads the matching text box.
    ''' </summary>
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
    ''' One property satisfies both interfaces, so the common and transient code paths work on the
    ''' same FormJctObj instance instead of separate objects.
    ''' </summary>
    Public ReadOnly Property cFormJCTObj As JunctionCommon Implements iCommonJunctionTransientform.cFormJCTObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property
    ''' <summary>
    ''' Icon group, picture and size label are the form's real controls, so shared code can show,
    ''' hide or resize them directly.
    ''' </summary>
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
    ''' Although the interface member is named for a specs tab, it returns TAB_Notes. Shared code
    ''' that shows, hides or selects the specs tab through this member acts on the notes tab page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property
    ''' <summary>
    ''' The design factor, elevation, pressure, temperature and notes text members below return live
    ''' boxes, except cTXT_ElevationOut, which follows the throwaway pattern.
    ''' </summary>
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
    ''' Returns a new unparented TextBox on every read, so Text assigned through it is never
    ''' displayed and is gone on the next read.
    ''' </summary>
    Public ReadOnly Property cTXT_ElevationOut As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return New TextBox()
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
    ''' <summary>
    ''' Head and pressure options are the form's real radio buttons. Switching one here is visible
    ''' and raises its CheckedChanged event.
    ''' </summary>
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
    ''' Returns the same control as cOPT_ApplyTransient_Ignore further down, so the common and
    ''' transient interfaces reach one shared Ignore option.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property
    ''' <summary>
    ''' Returns the same control as cOPT_ApplyTransient_None, so both interfaces toggle one shared
    ''' None option.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientNone As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property
    ''' <summary>
    ''' Each read builds a fresh RadioButton that is not on the form, so selecting it has no effect
    ''' on the form's other options.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton()
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_None As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return OPT_SpecialCondition_None
        End Get
    End Property
    ''' <summary>
    ''' The Alt1 slot maps to OPT_SpecialCondition_Closed, so shared code that sets Alt1 sets the
    ''' form's Closed option.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return OPT_SpecialCondition_Closed
        End Get
    End Property
    ''' <summary>
    ''' Alt2 has no control on this form; each read returns a new, unplaced RadioButton.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt2 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New RadioButton()
        End Get
    End Property
    ''' <summary>
    ''' Alt3 returns Nothing, unlike its neighbours, which build a placeholder control. Callers must
    ''' test for Nothing before use, or any member access on the result raises a
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Every base-area member below builds a new control on each read. A value typed into
    ''' cTXT_UserBaseArea and read back through another call is therefore not found, because the
    ''' second call returns a different, empty TextBox.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return New RENVEVIAComboBox()
        End Get
    End Property
    Public ReadOnly Property cTXT_UserBaseArea As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return New TextBox()
        End Get
    End Property
    Public ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return New UnitComboBox()
        End Get
    End Property
    Public ReadOnly Property cTXT_BaseArea As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return New TextBox()
        End Get
    End Property
    ''' <summary>
    ''' Satisfies both interfaces with a label built on each read, so text written to it for the
    ''' upstream pipe is never shown.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream As Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return New Label()
        End Get
    End Property
    ''' <summary>
    ''' Serves only the common interface and, like the upstream label, yields a fresh unshown Label
    ''' on every read.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream As Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return New Label()
        End Get
    End Property
    ''' <summary>
    ''' The constants button, loss box and loss label below are throwaway instances. Handlers or
    ''' text attached to them never reach the form.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants As Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return New Button()
        End Get
    End Property
    Public ReadOnly Property cTXT_Loss As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return New TextBox()
        End Get
    End Property
    Public ReadOnly Property cLBL_Loss As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return New Label()
        End Get
    End Property
#End Region
#Region "Common Transient form overrides and attributes"
    ''' <summary>
    ''' Each read creates a new RENVEVIAComboBox. Items added through one read are absent on the
    ''' next, so the transient model cannot be chosen through this member.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return New RENVEVIAComboBox()
        End Get
    End Property
    ''' <summary>
    ''' Returns the same control as cOPT_ApplyTransientNone above, so either interface sees the
    ''' other's change immediately.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_None As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property
    ''' <summary>
    ''' Same control as cOPT_ApplyTransientIgnore, which keeps the common and transient views of the
    ''' Ignore choice consistent.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_Ignore As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property
    ''' <summary>
    ''' No-reflections option is a throwaway RadioButton built on each read, so selecting it does
    ''' not deselect the form's None or Ignore options.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return New RadioButton()
        End Get
    End Property
    ''' <summary>
    ''' The four start-transient options below are the form's own radio buttons, so shared code
    ''' selecting one changes what the user sees and fires that button's events.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Time As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Time
        Get
            Return OPT_StartTransient_Time
        End Get
    End Property
    Public ReadOnly Property cOPT_StartTransient_Single As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Single
        Get
            Return OPT_StartTransient_Single
        End Get
    End Property
    Public ReadOnly Property cOPT_StartTransient_DualCyclic As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualCyclic
        Get
            Return OPT_StartTransient_DualCyclic
        End Get
    End Property
    Public ReadOnly Property cOPT_StartTransient_DualSequential As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualSequential
        Get
            Return OPT_StartTransient_DualSequential
        End Get
    End Property
    ''' <summary>
    ''' Members from here to the second-event block expose the first event's live tab, panel,
    ''' labels, combos, value box and unit combo. Transient code can fill and read them, and the
    ''' results match what is on screen.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_FirstEvent As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_FirstEvent
        Get
            Return TAB_Event_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cFRM_EventTab_First As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_EventTab_First
        Get
            Return FRM_EventTab_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventParameter_FirstEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventParameter_FirstEvent
        Get
            Return LBL_EventParameter_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_Operator_FirstEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_Operator_FirstEvent
        Get
            Return LBL_Operator_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventValue_FirstEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventValue_FirstEvent
        Get
            Return LBL_EventValue_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventFirstObject_FirstEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_FirstEvent
        Get
            Return LBL_EventFirstObject_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventSecondObject_FirstEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_FirstEvent
        Get
            Return LBL_EventSecondObject_FirstEvent
        End Get
    End Property
    ''' <summary>
    ''' Live combo, so entries added or a selection made by shared code stay in place when the user
    ''' later opens the tab.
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
    ''' <summary>
    ''' Live unit combo for the first event value, so the unit picked through the interface goes
    ''' with the number in cTXT_EventValue_FirstEvent.
    ''' </summary>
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
    ''' The second-event members mirror the first-event block one for one, each returning the
    ''' matching live SecondEvent control.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_SecondEvent As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_SecondEvent
        Get
            Return TAB_Event_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cFRM_EventTab_Second As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_EventTab_Second
        Get
            Return FRM_EventTab_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventParameter_SecondEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventParameter_SecondEvent
        Get
            Return LBL_EventParameter_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_Operator_SecondEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_Operator_SecondEvent
        Get
            Return LBL_Operator_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventValue_SecondEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventValue_SecondEvent
        Get
            Return LBL_EventValue_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventFirstObject_SecondEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_SecondEvent
        Get
            Return LBL_EventFirstObject_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventSecondObject_SecondEvent As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_SecondEvent
        Get
            Return LBL_EventSecondObject_SecondEvent
        End Get
    End Property
    ''' <summary>
    ''' As with the first event, these combos are the real controls, so their items and selection
    ''' persist between reads.
    ''' </summary>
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
    ''' Absolute and relative options are live radio buttons. Selecting one through the interface
    ''' unselects the other if both share a container on the form.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransient_Absolute As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Absolute
        Get
            Return OPT_AbsoluteTransient_Absolute
        End Get
    End Property
    Public ReadOnly Property cOPT_AbsoluteTransient_Relative As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Relative
        Get
            Return OPT_AbsoluteTransient_Relative
        End Get
    End Property
    ''' <summary>
    ''' First transient tab, panel and grid are the form's own controls. Rows written into the grid
    ''' through the interface are the rows the user sees and edits.
    ''' </summary>
    Public ReadOnly Property cTAB_TransientData_FirstTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
        Get
            Return TAB_TransientData_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_FirstTransient As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
        Get
            Return FRM_TransientTab_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cGRD_TransientData_FirstTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            Return GRD_TransientData_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing rather than a placeholder Button. Transient code must check for Nothing
    ''' before wiring a handler or changing Enabled, or it fails at run time.
    ''' </summary>
    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Live graph button and repeat checkbox, so enabling, disabling or checking them here is
    ''' visible on the form.
    ''' </summary>
    Public ReadOnly Property cBTN_ShowGraph_FirstTransient As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
        Get
            Return BTN_ShowGraph_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cCHK_RepeatTransient_FirstTransient As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
        Get
            Return CHK_RepeatTransient_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' The second transient members repeat the first transient pattern: live tab, panel, grid,
    ''' graph button and repeat checkbox.
    ''' </summary>
    Public ReadOnly Property cTAB_TransientData_SecondTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
        Get
            Return TAB_TransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_SecondTransient As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
        Get
            Return FRM_TransientTab_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cGRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
        Get
            Return GRD_TransientData_SecondTransient
        End Get
    End Property
    ''' <summary>
    ''' Like its first-transient counterpart, it returns Nothing, so the same null check is needed
    ''' before use.
    ''' </summary>
    Public ReadOnly Property cBTN_EditTransGrid_SecondTransient As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_SecondTransient As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
        Get
            Return BTN_ShowGraph_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            Return CHK_RepeatTransient_SecondTransient
        End Get
    End Property
    ''' <summary>
    ''' Failure absolute and relative options are new RadioButtons on each read, so choosing one
    ''' here neither shows nor sticks.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            Return New RadioButton()
        End Get
    End Property
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
        Get
            Return New RadioButton()
        End Get
    End Property
    ''' <summary>
    ''' All closing-transient members below build new objects on each read. Data written into the
    ''' grid from one read is absent from the grid returned by the next, because each read is a
    ''' separate empty C1FlexGridClassic.
    ''' </summary>
    Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
        Get
            Return New RENVEVIATabPage()
        End Get
    End Property
    Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient As Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
        Get
            Return New Panel()
        End Get
    End Property
    Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
        Get
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        End Get
    End Property
    Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient As Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            Return New Button()
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
        Get
            Return New Button()
        End Get
    End Property
    ''' <summary>
    ''' The opening-transient members follow the same throwaway pattern as the closing ones: tab,
    ''' panel, grid and both buttons are new each read, and none of them is shown on the form.
    ''' </summary>
    Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
        Get
            Return New RENVEVIATabPage()
        End Get
    End Property
    Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient As Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
        Get
            Return New Panel()
        End Get
    End Property
    Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
        Get
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        End Get
    End Property
    ''' <summary>
    ''' New Button on every read, so any click handler attached through it is never reached by a
    ''' user action.
    ''' </summary>
    Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient As Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            Return New Button()
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
        Get
            Return New Button()
        End Get
    End Property
#End Region

End Class
