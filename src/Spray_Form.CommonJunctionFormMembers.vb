' Partial form class that exposes this form's controls and state to shared junction code through
' four interfaces, so one set of routines can drive many junction forms without knowing their
' concrete types. Most members return the form's own fields, so shared code reads and writes the
' live controls and values the user sees. Some members return a newly created control, or Nothing,
' on every call; anything written to those is not kept and never reaches the form. Several members
' satisfy more than one interface at once and return the same object, so every interface sees one
' shared junction object and one set of option buttons. cSetupFormBeforeLoad forwards straight to
' the form's own SetupFormBeforeLoad.
Partial Class Spray_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iCommonJunctionTransientform, Junction_Mod.iFillingDraining

    ''' <summary>
    ''' The design-alert controls, declared WithEvents so any handler bound with a Handles clause
    ''' attaches automatically whenever one of these fields is assigned.
    ''' </summary>
    Public WithEvents _FRM_DesignAlerts As Panel
    Public WithEvents Label3 As Label
    Public WithEvents BTN_DAInvert As Button
    Public WithEvents BTN_DAAll As Button
    Public WithEvents BTN_DANone As Button
    Public WithEvents BTN_DAManager As Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    ''' <summary>
    ''' The no-inflow option button, handed to shared code as the second alternative special
    ''' condition by cOPT_SpecialCondition_Alt2.
    ''' </summary>
    Public WithEvents OPT_SpecialCondition_NoInflow As RadioButton
    ''' <summary>
    ''' Vent settings for filling and draining: a gas temperature and a CdA value, each paired with
    ''' a unit combo box so the number can be read in the chosen units.
    ''' </summary>
    Public WithEvents FRM_FillingDrainingVentProperties As GroupBox
    Public WithEvents TXT_FillingDrainingGasTemperature As TextBox
    Public WithEvents CMB_FillingDrainingGasTemperatureUnits As UnitComboBox
    Public WithEvents TXT_FillingDrainingGasCdA As TextBox
    Public WithEvents CMB_FillingDrainingGasCdAUnits As UnitComboBox

    ''' <summary>
    ''' Lets shared junction code run the form's setup through the interface; the call is forwarded
    ''' with nothing added, so any ordering rule belongs to SetupFormBeforeLoad itself.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements Junction_Mod.iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub
    ''' <summary>
    ''' Plain read and write of the form's JumpToPipeIndex field; no range check is made, so any
    ''' integer, including negative ones, is stored as given.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Same pass-through pattern as cJumpToPipeIndex, for the junction index; shared code and the
    ''' form read and write one field.
    ''' </summary>
    Public Property cJumpToJctIndex() As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal value As Integer)
            JumpToJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the live combo box, so items or a selection set by shared code show on the form at
    ''' once.
    ''' </summary>
    Public ReadOnly Property cCMB_CustomList() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_CustomList
        Get
            Return CMB_CustomList
        End Get
    End Property

    Public ReadOnly Property cCMB_Name() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property
    ''' <summary>
    ''' Shared code and the form share CurrentJctIndex through this property; a value set here is
    ''' what the form itself reads next.
    ''' </summary>
    Public Property cCurrentJctIndex() As Integer Implements Junction_Mod.iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(ByVal value As Integer)
            CurrentJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes FormUsage so shared code can branch on how the window is being used; the setter
    ''' stores the value without checking it.
    ''' </summary>
    Public Property cFormUsage() As GlobalDeclarations.specwinUsageEnum Implements Junction_Mod.iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = value
        End Set
    End Property
    ''' <summary>
    ''' Stores the file name as given; Nothing or an empty string is accepted without a check.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements Junction_Mod.iCommonJunctionForm.cRawDataFileName
        Get
            Return RawDataFileName
        End Get
        Set(ByVal value As String)
            RawDataFileName = value
        End Set
    End Property

    ''' <summary>
    ''' From here on most getters return the form's own control, so text, checked state and items
    ''' changed by a caller stay on the visible form.
    ''' </summary>
    Public ReadOnly Property cTXT_JctNumber() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property
    Public ReadOnly Property cCHK_DefaultIconSize() As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property
    Public ReadOnly Property cCHK_DisplayName() As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property
    Public ReadOnly Property cCHK_DisplayNumber() As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property
    ''' <summary>
    ''' Returns a new, unattached check box on every call. A caller that sets Checked to True and
    ''' reads the property again gets a fresh unchecked box, so this member cannot carry state
    ''' between calls.
    ''' </summary>
    Public ReadOnly Property cCHK_ElevationSame() As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return New CheckBox()
        End Get
    End Property

    Public ReadOnly Property cCMB_ElevationUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_ElevationUnits
        Get
            Return CMB_ElevationUnits
        End Get
    End Property
    Public ReadOnly Property cCMB_IconSize() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_IconSize
        Get
            Return CMB_IconSize
        End Get
    End Property
    Public ReadOnly Property cCMB_InitialPressureUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return CMB_InitialPressureUnits
        End Get
    End Property
    Public ReadOnly Property cCMB_InitialTemperatureUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return CMB_InitialTemperatureUnits
        End Get
    End Property

    ''' <summary>
    ''' Explicitly named member that satisfies the transient interface; it returns the same
    ''' FormJctObj as cFormJctObj, so all three junction interfaces work on one object.
    ''' </summary>
    Public ReadOnly Property iCommonJunctionTransientform_cFormJCTObj() As JunctionCommon Implements Junction_Mod.iCommonJunctionTransientform.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property
    Public ReadOnly Property cFRM_Icon() As System.Windows.Forms.GroupBox Implements Junction_Mod.iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property
    Public ReadOnly Property cIMG_Icon() As System.Windows.Forms.PictureBox Implements Junction_Mod.iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property
    Public ReadOnly Property cLBL_IconSize() As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property
    Public ReadOnly Property cLBL_InitialTemperature() As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property
    ''' <summary>
    ''' Shared code asking for the specs tab gets the TAB_Notes page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs() As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property
    Public ReadOnly Property cTXT_DesignFactorJct() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return TXT_DesignFactorJct
        End Get
    End Property
    Public ReadOnly Property cTXT_Elevation() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new empty text box, so reading Text always gives an empty string and
    ''' anything written is dropped.
    ''' </summary>
    Public ReadOnly Property cTXT_ElevationOut() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return New TextBox
        End Get
    End Property
    Public ReadOnly Property cTXT_InitialPressure() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property
    Public ReadOnly Property cTXT_InitialTemperature() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property
    Public ReadOnly Property cTXT_Notes() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property
    ''' <summary>
    ''' The head and pressure buttons select how the initial pressure is entered; shared code reads
    ''' their Checked state directly from the form.
    ''' </summary>
    Public ReadOnly Property cOPT_InitialPressureHead() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property
    Public ReadOnly Property cOPT_InitialPressurePressure() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property
    ''' <summary>
    ''' The same Ignore button is also returned by cOPT_ApplyTransient_Ignore for the transient
    ''' interface, so a change through either member affects one control.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property
    ''' <summary>
    ''' Shares its control with cOPT_ApplyTransient_None below.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientNone() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property

    ''' <summary>
    ''' Returns a new unchecked radio button each time, so code testing its Checked state always
    ''' sees False.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property
    ''' <summary>
    ''' Special-condition slots map as follows: None to the none button, Alt1 to Closed, Alt2 to
    ''' NoInflow, Alt3 to Nothing. For example, shared code testing Alt1.Checked is reading the
    ''' Closed button.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return OPT_SpecialCondition_None
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return OPT_SpecialCondition_Closed
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, so a caller must test for Nothing before using Checked or it will raise a
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return OPT_SpecialCondition_NoInflow
        End Get
    End Property

    ''' <summary>
    ''' The base area members below all return new controls on each call: the combo has no items,
    ''' the text boxes are empty, and any values set on them are lost.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    Public ReadOnly Property cTXT_UserBaseArea() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return New TextBox
        End Get
    End Property
    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return New UnitComboBox
        End Get
    End Property
    Public ReadOnly Property cTXT_BaseArea() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_BaseArea
        Get
            Return New TextBox
        End Get
    End Property


    ''' <summary>
    ''' One getter satisfies the upstream label member of both the transient and the common
    ''' interface; each call creates a new label with no text.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return New Label
        End Get
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return New Label
        End Get
    End Property

    ''' <summary>
    ''' Holds the raw data set used by the curve data interface; the setter stores what it is given
    ''' with no check, Nothing included.
    ''' </summary>
    Public Property cTempRawDataObj As RawDataSet Implements Junction_Mod.iSpecWinCurveData.cTempRawDataObj
        Get
            Return TempRawDataObj
        End Get
        Set(value As RawDataSet)
            TempRawDataObj = value
        End Set
    End Property

    ''' <summary>
    ''' Curve data members from here return the live loss model group, equation image, axis value
    ''' box, graph and update button.
    ''' </summary>
    Public ReadOnly Property cFRM_LossModel() As System.Windows.Forms.GroupBox Implements Junction_Mod.iSpecWinCurveData.cFRM_LossModel
        Get
            Return FRM_LossModel
        End Get
    End Property
    Public ReadOnly Property cIMG_Equation() As System.Windows.Forms.PictureBox Implements Junction_Mod.iSpecWinCurveData.cIMG_Equation
        Get
            Return IMG_Equation
        End Get
    End Property
    Public ReadOnly Property cTXT_MaxAxisValue() As System.Windows.Forms.TextBox Implements Junction_Mod.iSpecWinCurveData.cTXT_MaxAxisValue
        Get
            Return TXT_MaxAxisValue
        End Get
    End Property

    ''' <summary>
    ''' The constants button and the loss text box and label are served through the common junction
    ''' interface, not the curve data one.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionForm.cBTN_Constants
        Get
            Return BTN_Constants
        End Get
    End Property
    Public ReadOnly Property cTXT_Loss() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Loss
        Get
            Return TXT_Loss
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss() As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_Loss
        Get
            Return LBL_Loss
        End Get
    End Property

    Public ReadOnly Property cGRA_Curve() As RENVEVIAGraph Implements Junction_Mod.iSpecWinCurveData.cGRA_Curve
        Get
            Return GRA_Curve
        End Get
    End Property


    Public ReadOnly Property cBTN_UpdateGraph() As System.Windows.Forms.Button Implements Junction_Mod.iSpecWinCurveData.cBTN_UpdateGraph
        Get
            Return BTN_UpdateGraph
        End Get
    End Property
    ''' <summary>
    ''' A single getter serves both the curve data and the common interface, so both reach the same
    ''' FormJctObj as the transient member above.
    ''' </summary>
    Public ReadOnly Property cFormJctObj() As JunctionCommon Implements Junction_Mod.iSpecWinCurveData.cFormJctObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property
    ''' <summary>
    ''' Returns the form's own grid, so constants that shared code writes into its cells appear on
    ''' the form.
    ''' </summary>
    Public ReadOnly Property cGRD_Constants() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iSpecWinCurveData.cGRD_Constants
        Get
            Return GRD_Constants
        End Get
    End Property
    ''' <summary>
    ''' Each call yields a new, empty combo box with no items and no selection, so nothing chosen
    ''' through it is kept.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    ''' <summary>
    ''' Returns the same None and Ignore buttons as the common interface members, so both interfaces
    ''' stay in step on one pair of controls.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_None() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransient_Ignore() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property
    ''' <summary>
    ''' A fresh radio button on every call; its Checked state is always False when read.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    ''' <summary>
    ''' The four start options are the form's live buttons, so shared code can find the selected
    ''' start mode by checking each one's Checked state.
    ''' </summary>
    Public ReadOnly Property cOPT_StartTransient_Time() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_StartTransient_Time
        Get
            Return OPT_StartTransient_Time
        End Get
    End Property
    Public ReadOnly Property cOPT_StartTransient_Single() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_StartTransient_Single
        Get
            Return OPT_StartTransient_Single
        End Get
    End Property
    Public ReadOnly Property cOPT_StartTransient_DualCyclic() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_StartTransient_DualCyclic
        Get
            Return OPT_StartTransient_DualCyclic
        End Get
    End Property

    Public ReadOnly Property cOPT_StartTransient_DualSequential() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_StartTransient_DualSequential
        Get
            Return OPT_StartTransient_DualSequential
        End Get
    End Property

    ''' <summary>
    ''' First-event members: the tab page, its panel, the labels and the input controls are returned
    ''' as they sit on the form, so shared code can fill, show or hide them in place.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_FirstEvent() As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_Event_FirstEvent
        Get
            Return TAB_Event_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cFRM_EventTab_First() As Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_EventTab_First
        Get
            Return FRM_EventTab_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventParameter_FirstEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventParameter_FirstEvent
        Get
            Return LBL_EventParameter_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_Operator_FirstEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_Operator_FirstEvent
        Get
            Return LBL_Operator_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventValue_FirstEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventValue_FirstEvent
        Get
            Return LBL_EventValue_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventFirstObject_FirstEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventFirstObject_FirstEvent
        Get
            Return LBL_EventFirstObject_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventSecondObject_FirstEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventSecondObject_FirstEvent
        Get
            Return LBL_EventSecondObject_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventParameter_FirstEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventParameter_FirstEvent
        Get
            Return CMB_EventParameter_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventOperator_FirstEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventOperator_FirstEvent
        Get
            Return CMB_EventOperator_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cTXT_EventValue_FirstEvent() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionTransientform.cTXT_EventValue_FirstEvent
        Get
            Return TXT_EventValue_FirstEvent
        End Get
    End Property
    ''' <summary>
    ''' Units for the first event value; shared code can read the entered number against the unit
    ''' picked here.
    ''' </summary>
    Public ReadOnly Property cCMB_EventValueUnits_FirstEvent() As UnitComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventValueUnits_FirstEvent
        Get
            Return CMB_EventValueUnits_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventFirstObject_FirstEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventFirstObject_FirstEvent
        Get
            Return CMB_EventFirstObject_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventFirstLocation_FirstEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventFirstLocation_FirstEvent
        Get
            Return CMB_EventFirstLocation_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventSecondObject_FirstEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventSecondObject_FirstEvent
        Get
            Return CMB_EventSecondObject_FirstEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventSecondLocation_FirstEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventSecondLocation_FirstEvent
        Get
            Return CMB_EventSecondLocation_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' Second-event members follow the same layout as the first event, returning the controls on
    ''' the second tab page.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_SecondEvent() As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_Event_SecondEvent
        Get
            Return TAB_Event_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cFRM_EventTab_Second() As Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_EventTab_Second
        Get
            Return FRM_EventTab_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventParameter_SecondEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventParameter_SecondEvent
        Get
            Return LBL_EventParameter_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_Operator_SecondEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_Operator_SecondEvent
        Get
            Return LBL_Operator_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventValue_SecondEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventValue_SecondEvent
        Get
            Return LBL_EventValue_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventFirstObject_SecondEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventFirstObject_SecondEvent
        Get
            Return LBL_EventFirstObject_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cLBL_EventSecondObject_SecondEvent() As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventSecondObject_SecondEvent
        Get
            Return LBL_EventSecondObject_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventParameter_SecondEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventParameter_SecondEvent
        Get
            Return CMB_EventParameter_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cCMB_EventOperator_SecondEvent() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventOperator_SecondEvent
        Get
            Return CMB_EventOperator_SecondEvent
        End Get
    End Property
    Public ReadOnly Property cTXT_EventValue_SecondEvent() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionTransientform.cTXT_EventValue_SecondEvent
        Get
            Return TXT_EventValue_SecondEvent
        End Get
    End Property
    ''' <summary>
    ''' Units combo for the second event value, paired with TXT_EventValue_SecondEvent in the same
    ''' way as the first event's pair.
    ''' </summary>
    Public ReadOnly Property cCMB_EventValueUnits_SecondEvent() As UnitComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventValueUnits_SecondEvent
        Get
            Return CMB_EventValueUnits_SecondEvent
        End Get
    End Property

End Class
