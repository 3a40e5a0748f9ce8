' Makes the heat exchanger junction form usable through four shared interfaces, so common
' junction, transient, curve-data and optimization code can work on it without knowing its
' concrete type. Most members are getters that return one of the form's own control fields, so
' callers act directly on the live controls. A few read/write properties store jump indices, the
' current junction index, the usage mode and a raw data file name in form fields, with no checks,
' for the shared code to read back later. Where the form has no matching control, a member returns
' either a new, unattached control on each read or Nothing, so callers have to cope with both. The
' interface setup entry point only forwards to SetupFormBeforeLoad.
Partial Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform, iSpecWinCurveData, iSpecWinOptimization

    ''' <summary>
    ''' Text entry for a constant overall heat transfer coefficient. Being WithEvents, any handler
    ''' with a Handles clause on this field follows the field: assigning a different TextBox to it
    ''' detaches those handlers from the old control and attaches them to the new one.
    ''' </summary>
    Public WithEvents TXT_ConstantOverallU As TextBox

    ''' <summary>
    ''' Unit selector that matches TXT_ConstantOverallU by name; the text box holds only the number,
    ''' so a value read from it needs this combo's unit to be interpreted.
    ''' </summary>
    Public WithEvents CMB_ConstantOverallUUnits As UnitComboBox
    ''' <summary>
    ''' Grouping control for the secondary-side inputs. The declarations that follow interleave
    ''' labels, text boxes and unit combos, so match a value box to its unit box by the shared name
    ''' suffix, not by declaration order.
    ''' </summary>
    Public WithEvents FRM_SecondaryFluidData As GroupBox
    Public WithEvents CMB_SecondaryConvectionCoeffUnits As UnitComboBox
    Public WithEvents LBL_SecondaryConvectionCoeff As Label
    Public WithEvents TXT_SecondaryConvectionCoeff As TextBox
    ''' <summary>
    ''' Matches CMB_ThermalUnits_FlowRate by suffix; specific heat and inlet temperature follow the
    ''' same TXT_Thermal_ / CMB_ThermalUnits_ naming, while their labels use the LBL_Second prefix
    ''' instead.
    ''' </summary>
    Public WithEvents TXT_Thermal_FlowRate As TextBox
    Public WithEvents LBL_SecondInletTemp As Label
    Public WithEvents CMB_ThermalUnits_FlowRate As UnitComboBox
    Public WithEvents LBL_SecondSpecificHeat As Label
    Public WithEvents TXT_Thermal_SpecificHeat As TextBox
    Public WithEvents LBL_SecondFlowRate As Label
    Public WithEvents CMB_ThermalUnits_SpecificHeat As UnitComboBox
    Public WithEvents TXT_Thermal_InletTemperature As TextBox
    Public WithEvents CMB_ThermalUnits_InletTemperature As UnitComboBox

    ''' <summary>
    ''' Reynolds-ratio exponent input with its label, followed by unit selectors for reference
    ''' dynamic viscosity and reference mass flow and the viscosity text box. As with the fields
    ''' above, WithEvents binds Handles-clause handlers to whatever control these fields hold.
    ''' </summary>
    Public WithEvents LBL_ReynoldsRatioExponent As Label
    Public WithEvents TXT_ReynoldsRatioExponent As TextBox
    Public WithEvents CMB_RefDynamicViscosityUnits As UnitComboBox
    Public WithEvents CMB_RefMassFlowUnits As UnitComboBox
    Public WithEvents LBL_RefDynamicViscosity As Label
    Public WithEvents TXT_RefDynamicViscosity As TextBox
    ''' <summary>
    ''' Help picture boxes are Friend rather than Public, so unlike the input fields above they are
    ''' reachable only from inside the same assembly; WithEvents lets Click handlers attach to them
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents PIC_EstimatedUHelp As PictureBox
    Friend WithEvents PIC_EffecectiveLengthHelp As PictureBox
    Friend WithEvents PIC_WallConductionHelp As PictureBox
    Friend WithEvents PIC_ReRatioExponentHelp As PictureBox

#Region "Implementation of iCommonJunctionForm"
    ''' <summary>
    ''' Interface entry point with no logic of its own, so any order of setup steps that must happen
    ''' is set by SetupFormBeforeLoad, not here.
    ''' </summary>
    Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        Call SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' Read/write pass-through to JumpToPipeIndex. Shared code and the form use the same field, so
    ''' a value set through the interface is what the form sees; any integer, negative included, is
    ''' stored unchanged.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Same pass-through as the pipe index, for JumpToJctIndex; no range check, so a value such as
    ''' -1 is stored and returned as given.
    ''' </summary>
    Public Property cJumpToJctIndex() As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal value As Integer)
            JumpToJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the form's own combo instance, not a copy: items added or a selection made through
    ''' the interface show up on the form at once.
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
    ''' Write-through to CurrentJctIndex; whatever the shared code sets here is the index the rest
    ''' of the form reads.
    ''' </summary>
    Public Property cCurrentJctIndex() As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(ByVal value As Integer)
            CurrentJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Stores the usage mode in FormUsage. The setter takes any specwinUsageEnum value, including
    ''' an undefined numeric one, without checking it.
    ''' </summary>
    Public Property cFormUsage() As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = value
        End Set
    End Property
    ''' <summary>
    ''' Stores RawDataFileName exactly as given; Nothing or an empty string is kept and returned as
    ''' is.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return RawDataFileName
        End Get
        Set(ByVal value As String)
            RawDataFileName = value
        End Set
    End Property
    ''' <summary>
    ''' From here to the end of the region, each getter without other comment returns a form control
    ''' field unchanged, so reads and writes through the interface act on the visible controls.
    ''' </summary>
    Public ReadOnly Property cTXT_JctNumber() As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property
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
    ''' One property satisfies both iSpecWinCurveData.cFormJctObj and
    ''' iCommonJunctionForm.cFormJCTObj, so curve-data code and common junction code receive the
    ''' same FormJctObj instance, and changes made through either interface are seen by the other.
    ''' </summary>
    Public ReadOnly Property cFormJCTObj() As JunctionCommon Implements iSpecWinCurveData.cFormJctObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property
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
    ''' The interface asks for cTab_Specs, but this form hands back TAB_Notes, so shared code that
    ''' works on the specs tab of this form acts on the notes tab page.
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
    ''' Head and Pressure choices for the initial pressure map to real radio buttons, so reading
    ''' Checked here reflects the user's choice on the form.
    ''' </summary>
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
    ''' cOPT_ApplyTransientIgnore and cOPT_ApplyTransientNone return the same controls as
    ''' cOPT_ApplyTransient_Ignore and cOPT_ApplyTransient_None in the transient region, so both
    ''' interfaces act on one pair of buttons.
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
    ''' Each read builds a new RadioButton that is never added to a Controls collection, so it never
    ''' shows. Checked set on it is lost, because the next read gives another instance whose Checked
    ''' is the default False.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton
        End Get
    End Property
    ''' <summary>
    ''' The None special condition maps to the form's real OPT_SpecialCondition_None button.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_None() As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return OPT_SpecialCondition_None
        End Get
    End Property
    ''' <summary>
    ''' Like the infinite-pipe option, Alt1 is a fresh, unattached RadioButton on every read, so
    ''' tests of its Checked state through the interface always see False.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New RadioButton
        End Get
    End Property
    ''' <summary>
    ''' Alt2 is bound to the form's no-heat-transfer button, so on this form the interface's second
    ''' alternate special condition is that choice.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return OPT_SpecialCondition_NoHeatTransfer
        End Get
    End Property
    ''' <summary>
    ''' Alt3 returns Nothing, unlike Alt1's fresh control: reading a member of it, such as Checked,
    ''' without a Nothing test raises NullReferenceException, so code using the interface has to
    ''' check it first.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Base area type, user base area with its units, and the computed base area box all return
    ''' live form controls.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return CMB_BaseAreaType
        End Get
    End Property
    Public ReadOnly Property cTXT_UserBaseArea() As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return TXT_UserBaseArea
        End Get
    End Property
    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return CMB_UserBaseAreaUnits
        End Get
    End Property
    Public ReadOnly Property cTXT_BaseArea() As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return TXT_BaseArea
        End Get
    End Property
    ''' <summary>
    ''' The only property here that both replaces a control reference and implements
    ''' iSpecWinOptimization. Setting it changes only which Label the LBL_ConnectedPipe_Upstream
    ''' field refers to; it does not add the new label to the form's Controls or remove the old one.
    ''' </summary>
    Public Property cLBL_ConnectedPipe_Upstream() As Label Implements iSpecWinOptimization.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(ByVal value As Label)
            LBL_ConnectedPipe_Upstream = value
        End Set
    End Property
    ''' <summary>
    ''' The downstream counterpart is read-only, so only the upstream label reference can be swapped
    ''' through the interfaces.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property
    ''' <summary>
    ''' Constants button, loss text box and loss label are returned as the form's live controls.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants() As Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return BTN_Constants
        End Get
    End Property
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

#Region "Transient"
    ''' <summary>
    ''' Returns a new RENVEVIAComboBox on every read, so no transient model choice is kept on this
    ''' form; a selection made through the returned combo is gone on the next read.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    ''' <summary>
    ''' Same None and Ignore buttons as cOPT_ApplyTransientNone and cOPT_ApplyTransientIgnore above,
    ''' reached through the transient interface.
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
    ''' No-reflections option is a new, unattached RadioButton per read, so its Checked state is not
    ''' kept between reads.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections() As RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return New RadioButton
        End Get
    End Property
    ''' <summary>
    ''' All four start-transient options map to real form buttons, so exactly what the user picked
    ''' is what the shared code reads.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Time() As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Time
        Get
            Return OPT_StartTransient_Time
        End Get
    End Property
    Public ReadOnly Property cOPT_StartTransient_Single() As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_Single
        Get
            Return OPT_StartTransient_Single
        End Get
    End Property
    Public ReadOnly Property cOPT_StartTransient_DualCyclic() As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualCyclic
        Get
            Return OPT_StartTransient_DualCyclic
        End Get
    End Property
    Public ReadOnly Property cOPT_StartTransient_DualSequential() As RadioButton Implements iCommonJunctionTransientform.cOPT_StartTransient_DualSequential
        Get
            Return OPT_StartTransient_DualSequential
        End Get
    End Property
    ''' <summary>
    ''' First-event members cover the tab page, its panel, the labels, the parameter, operator,
    ''' value, unit, object and location inputs. The second-event members mirror them with a
    ''' _SecondEvent suffix, so shared code picks an event by choosing the suffix set.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_FirstEvent() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_FirstEvent
        Get
            Return TAB_Event_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cFRM_EventTab_First() As Panel Implements iCommonJunctionTransientform.cFRM_EventTab_First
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
    ''' Second-event tab page; its members line up one for one with the first-event set above.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_SecondEvent() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_SecondEvent
        Get
            Return TAB_Event_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cFRM_EventTab_Second() As Panel Implements iCommonJunctionTransientform.cFRM_EventTab_Second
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
    ''' Absolute and Relative both map to real buttons, so the transient reference choice is read
    ''' from the form.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransient_Absolute() As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Absolute
        Get
            Return OPT_AbsoluteTransient_Absolute
        End Get
    End Property
    Public ReadOnly Property cOPT_AbsoluteTransient_Relative() As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Relative
        Get
            Return OPT_AbsoluteTransient_Relative
        End Get
    End Property
    ''' <summary>
    ''' First transient's tab, panel and C1FlexGridClassic data grid are the form's live controls,
    ''' so rows edited through the interface land in the visible grid.
    ''' </summary>
    Public ReadOnly Property cTAB_TransientData_FirstTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
        Get
            Return TAB_TransientData_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_FirstTransient() As Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
        Get
            Return FRM_TransientTab_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cGRD_TransientData_FirstTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            Return GRD_TransientData_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' The edit-grid button is Nothing for both transients, while the show-graph button and repeat
    ''' check box return live controls; callers must test for Nothing before wiring or enabling it.
    ''' </summary>
    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient() As Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_FirstTransient() As Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
        Get
            Return BTN_ShowGraph_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cCHK_RepeatTransient_FirstTransient() As CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
        Get
            Return CHK_RepeatTransient_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' Second-transient members mirror the first, including a Nothing edit-grid button.
    ''' </summary>
    Public ReadOnly Property cTAB_TransientData_SecondTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
        Get
            Return TAB_TransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_SecondTransient() As Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
        Get
            Return FRM_TransientTab_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cGRD_TransientData_SecondTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
        Get
            Return GRD_TransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_EditTransGrid_SecondTransient() As Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_SecondTransient() As Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
        Get
            Return BTN_ShowGraph_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient() As CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            Return CHK_RepeatTransient_SecondTransient
        End Get
    End Property
    ''' <summary>
    ''' Absolute failure option is a new RadioButton on every read, so Checked reads False each time
    ''' and any value set on it is discarded.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute() As RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            Return New RadioButton
        End Get
    End Property
#End Region

End Class
