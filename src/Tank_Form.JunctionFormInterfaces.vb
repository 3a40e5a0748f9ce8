' Adapts the tank editing form to the two shared junction-form interfaces, so common junction code
' can read and drive this form's controls and state without knowing its concrete type. Each
' interface member is a thin property with one of three behaviours. Most forward to a real control
' or field on the form. Some construct a new control on every read that is never placed on the
' form. The rest return Nothing. The index and usage properties read and write the form's own
' fields, so shared code and the form work on one copy of that state. Callers going through the
' interfaces must tolerate Nothing, and anything they set on a freshly built control is lost once
' the property hands it back.
Imports C1.Win.C1FlexGrid.Classic

Partial Class Tank_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform

    ''' <summary>
    ''' These five controls are declared WithEvents, so any handler in this class bound with a
    ''' Handles clause follows whichever instance the field currently holds. Assigning a different
    ''' control to one of these fields unhooks the old instance from those handlers and hooks the
    ''' new one.
    ''' </summary>
    Public WithEvents CMB_InitialVolumeUnits As UnitComboBox
    Public WithEvents CMB_HeatUnits As UnitComboBox
    Public WithEvents FRM_TransientAccuracy As GroupBox
    Public WithEvents BTN_TransAccInfo As Button
    Public WithEvents CMB_Known_Initially As UnitComboBox

#Region " Windows Form Designer generated code "

#End Region

#Region " iCommon Junction Form Implementation "

    ''' <summary>
    ''' Does no work beyond forwarding to the form's own SetupFormBeforeLoad. Any ordering this
    ''' setup needs relative to loading is kept by SetupFormBeforeLoad and by whoever calls this
    ''' member.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub
    ''' <summary>
    ''' Both accessors pass straight through to JumpToPipeIndex, so a value written through the
    ''' interface is the value the form itself sees. The Get assigns to the property's own name,
    ''' which in VB sets the return value just as Return would.
    ''' </summary>
    Public Property cJumpToPipeIndex As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            cJumpToPipeIndex = JumpToPipeIndex
        End Get
        Set(value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through pattern as cJumpToPipeIndex, backed by JumpToJctIndex. No range check is
    ''' made in either direction, so any Integer written here, including a negative one, is stored
    ''' as given.
    ''' </summary>
    Public Property cJumpToJctIndex As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            cJumpToJctIndex = JumpToJctIndex
        End Get
        Set(value As Integer)
            JumpToJctIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the form's live combo box rather than a copy. Items added or a selection changed by
    ''' the caller therefore appear on the form at once.
    ''' </summary>
    Public ReadOnly Property cCMB_CustomList As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
        Get
            cCMB_CustomList = CMB_CustomList
        End Get
    End Property

    Public ReadOnly Property cCMB_Name As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
        Get
            cCMB_Name = CMB_Name
        End Get
    End Property

    ''' <summary>
    ''' Shared-state property: reads and writes go to CurrentJctIndex, the same field the form
    ''' itself uses, with no validation on the way in or out.
    ''' </summary>
    Public Property cCurrentJctIndex As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            cCurrentJctIndex = CurrentJctIndex
        End Get
        Set(value As Integer)
            CurrentJctIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Carries the form's usage mode, a GlobalDeclarations.specwinUsageEnum value, in and out
    ''' unchanged.
    ''' </summary>
    Public Property cFormUsage As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            cFormUsage = FormUsage
        End Get
        Set(value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Has no backing field. Every read gives an empty string and every assigned value is
    ''' discarded, so a file name written here cannot be read back.
    ''' </summary>
    Public Property cRawDataFileName As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return ""
        End Get
        Set(value As String)
            'string not used in this implementation
        End Set
    End Property

    ''' <summary>
    ''' This property and the others that return a named form field expose the actual control. Text,
    ''' checked state or visibility changed by the caller are what the user sees.
    ''' </summary>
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
    ''' Builds a new CheckBox on every read, never added to the form. A fresh WinForms CheckBox
    ''' starts unchecked, so reads always report False. Anything the caller sets is gone on the next
    ''' read, because that read returns another new object.
    ''' </summary>
    Public ReadOnly Property cCHK_ElevationSame As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return New CheckBox()
        End Get
    End Property

    ''' <summary>
    ''' Elevation units come from the form's real unit combo box, unlike the elevation-same check
    ''' box just above, which is detached.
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

    ''' <summary>
    ''' As with cCHK_ElevationSame, each read yields a new UnitComboBox that is not on the form. Two
    ''' reads never return the same object, so a reference comparison between them is False.
    ''' </summary>
    Public ReadOnly Property cCMB_InitialPressureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return New UnitComboBox()
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialTemperatureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return New UnitComboBox()
        End Get
    End Property

    ''' <summary>
    ''' One property satisfies cFormJCTObj in both interfaces. Common and transient code therefore
    ''' receive the very same FormJctObj instance, and changes made through one path are visible
    ''' through the other.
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

    ''' <summary>
    ''' A new Label is created per read. Setting its text has no visible effect because it is never
    ''' added to the form's controls.
    ''' </summary>
    Public ReadOnly Property cLBL_InitialTemperature As Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return New Label()
        End Get
    End Property

    ''' <summary>
    ''' Returns TAB_Notes as the specs tab. Code that shows, hides or adds controls to the specs tab
    ''' through this interface is acting on the form's notes tab page.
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
    ''' This member and the initial pressure and temperature text boxes that follow each construct a
    ''' detached TextBox per read. A value put into one is never read back, and reads always start
    ''' from an empty box.
    ''' </summary>
    Public ReadOnly Property cTXT_ElevationOut As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return New TextBox()
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure As TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return New TextBox()
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature As TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return New TextBox()
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes As TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property

    ''' <summary>
    ''' The head and pressure options for initial pressure are separate new radio buttons on each
    ''' read. They share no container, so checking one does not uncheck the other.
    ''' </summary>
    Public ReadOnly Property cOPT_InitialPressureHead As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return New RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressurePressure As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return New RadioButton()
        End Get
    End Property

    ''' <summary>
    ''' Returns the same OPT_ApplyTransient_Ignore control that cOPT_ApplyTransient_Ignore in the
    ''' transient interface returns, so both interfaces drive one radio button.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

    ''' <summary>
    ''' Shares OPT_ApplyTransient_None with cOPT_ApplyTransient_None in the transient region.
    ''' Checking it through either member moves the form's selection.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientNone As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property

    ''' <summary>
    ''' A new radio button on each read. Its Checked state starts False and is not tied to the real
    ''' apply-transient options above.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton()
        End Get
    End Property

    ''' <summary>
    ''' Special-condition None, Alt1 and Alt2 hand back fresh radio buttons, but Alt3 returns
    ''' Nothing. A caller looping over all four must check for Nothing before reading Checked.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_None As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return New RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt1 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New RadioButton()
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing rather than a detached control, unlike its sibling options. Any member
    ''' access on the result without a Nothing check raises a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The base-area members are all new, detached instances created on every read: area type combo
    ''' box, user area text box, its units combo box and the base area text box. Selections and
    ''' values set on them do not persist between reads.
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
    ''' One property covers the upstream-pipe label for both interfaces and returns Nothing. The
    ''' downstream label below returns a new Label instead, so callers cannot treat the two labels
    ''' alike.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream As Label Implements iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return New Label()
        End Get
    End Property

    ''' <summary>
    ''' The constants button, loss text box and loss label are each built fresh per read. A Click
    ''' handler wired to the returned Button never fires, because the button is never shown.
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

#Region "iCommon Junction Transient Implementation"
    ''' <summary>
    ''' Returns the form's real transient model combo box. The selection the user made is what the
    ''' caller reads.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return CMB_TransientModel
        End Get
    End Property

    ''' <summary>
    ''' Same control as cOPT_ApplyTransientNone in the common region. The transient interface names
    ''' it with an underscore, and both members map to it.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_None As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property

    ''' <summary>
    ''' Same control as cOPT_ApplyTransientIgnore in the common region.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_Ignore As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

    ''' <summary>
    ''' The no-reflections option returns Nothing, so transient code must check before reading or
    ''' setting its Checked state.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The four start-transient options return the form's actual radio buttons. Reading which one
    ''' is Checked reflects the user's choice on the form, and setting one through the interface
    ''' changes the form's selection.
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
    ''' The first-event members that follow all return live controls: tab page, panel, the five
    ''' labels, the parameter, operator, object and location combo boxes, the value text box and its
    ''' units combo box.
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
    ''' The event value units are a UnitComboBox, unlike the RENVEVIAComboBox used for the other
    ''' selectors in this event group.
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
    ''' The second-event members mirror the first event member for member, each returning the
    ''' matching _SecondEvent control on the form.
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

    ''' <summary>
    ''' As with the first event, these selectors are the form's own combo boxes, so items loaded
    ''' through the interface appear on the second-event tab.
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
    ''' The absolute/relative pair for the transient data returns both real option buttons. Exactly
    ''' which one is checked is whatever the form holds at the time of the read.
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
    ''' Tab page and panel for the first transient data set, both the form's own controls.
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
    ''' Returns the live C1FlexGridClassic grid, which is why the C1FlexGrid.Classic namespace is
    ''' imported. Cell edits made through this reference change the grid the user sees.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_FirstTransient As C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            Return GRD_TransientData_FirstTransient
        End Get
    End Property

    ''' <summary>
    ''' The edit and graph buttons are the form's real buttons, so handlers attached through these
    ''' properties respond to the user's clicks.
    ''' </summary>
    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient As Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            Return BTN_EditTransGrid_FirstTransient
        End Get
    End Property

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
    ''' The second transient data set mirrors the first: tab page, panel, grid, edit and graph
    ''' buttons, and repeat check box, all returning real controls.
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

    Public ReadOnly Property cGRD_TransientData_SecondTransient As C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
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

    ''' <summary>
    ''' Returns the form's real repeat check box for the second transient, so its Checked value
    ''' follows the user's setting.
    ''' </summary>
    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient As CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            Return CHK_RepeatTransient_SecondTransient
        End Get
    End Property

    ''' <summary>
    ''' From here to the end, every failure-transient member returns Nothing: the absolute/relative
    ''' failure options and the closing and opening tab pages, panels, grids and buttons. Transient
    ''' code working through this interface must check each one for Nothing before touching it.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The closing-transient tab page, panel and grid return Nothing. Code that fills a failure
    ''' grid or shows its tab must skip this form when it receives Nothing.
    ''' </summary>
    Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient As Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient As C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Both closing-transient buttons return Nothing. Attaching a handler to either without a
    ''' Nothing check raises an exception.
    ''' </summary>
    Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient As Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient As Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The opening-transient tab page, panel, grid and edit button also return Nothing, matching
    ''' the closing-transient members above.
    ''' </summary>
    Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient As Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient As C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient As Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            Return Nothing
        End Get
    End Property
#End Region

End Class
