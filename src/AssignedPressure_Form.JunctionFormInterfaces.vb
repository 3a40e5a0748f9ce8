' Exposes this junction form's controls and working state through the iCommonJunctionForm and
' iCommonJunctionTransientform interfaces, so shared junction code can read, fill and set up the
' form without knowing its concrete type. Most members pass straight through: the index and usage
' properties read and write the form's own fields, and the control properties return the live
' control references, so whatever a caller changes lands directly on this form. Members for
' controls this form lacks return Nothing, so a caller going through an interface must test for
' Nothing first. Several interface members resolve to the same control, and two properties each
' satisfy a member of both interfaces.
Partial Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform, iFillingDraining

    ''' <summary>
    ''' Panel for the design alert group: a label, four buttons and the checked list. Each is
    ''' declared WithEvents so the form's handlers can bind to its events with Handles clauses. Each
    ''' is Public, so outside code can also reach it without going through the interface properties.
    ''' </summary>
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    ''' <summary>
    ''' Group box for the filling/draining vent gas inputs. Two text boxes, the gas CdA and the gas
    ''' temperature, each sit beside a UnitComboBox. A value read from a text box should be taken
    ''' together with the unit selected in its paired combo box.
    ''' </summary>
    Public WithEvents FRM_FillingDrainingVentProperties As System.Windows.Forms.GroupBox
    Public WithEvents TXT_FillingDrainingGasCdA As System.Windows.Forms.TextBox
    Public WithEvents CMB_FillingDrainingGasCdAUnits As UnitComboBox
    Public WithEvents TXT_FillingDrainingGasTemperature As System.Windows.Forms.TextBox
    Public WithEvents CMB_FillingDrainingGasTemperatureUnits As UnitComboBox

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Forwards to the form's own SetupFormBeforeLoad. Code that holds only the interface can then
    ''' run the same setup that the form runs.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' Get and Set go straight to the JumpToPipeIndex field with no checks. A value written through
    ''' the interface is exactly what the form reads, and any integer is accepted.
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
    ''' Passes through to JumpToJctIndex unchecked, like cJumpToPipeIndex, so the form and interface
    ''' callers share one value.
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
    ''' Returns the form's own combo box reference. Items or selection changed through it show up on
    ''' the form at once.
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
    ''' Shares CurrentJctIndex with the form. A write here changes the index the form itself works
    ''' with, and no range check is applied.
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
    ''' Reads and writes the form's FormUsage field, so setting it through the interface changes the
    ''' usage value that the form's own code then sees.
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
    ''' Every read returns an empty string, and the setter discards its argument. A file name
    ''' written through the interface therefore cannot be read back from this form.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return ""
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Returns the live junction-number text box, so text set through the interface appears in the
    ''' form's field.
    ''' </summary>
    Public ReadOnly Property cTXT_JctNumber() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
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

    ''' <summary>
    ''' Returns Nothing. A caller must check for Nothing before touching the result, or it will get
    ''' a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property cCHK_ElevationSame() As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return Nothing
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

    ''' <summary>
    ''' The initial pressure and temperature unit combos both return Nothing, as do the matching
    ''' text boxes, label and radio buttons further down.
    ''' </summary>
    Public ReadOnly Property cCMB_InitialPressureUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialTemperatureUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' One property satisfies cFormJCTObj on both interfaces. Either interface therefore yields the
    ''' same FormJctObj reference.
    ''' </summary>
    Public ReadOnly Property cFormJCTObj() As JunctionCommon Implements iCommonJunctionTransientform.cFormJCTObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

    ''' <summary>
    ''' Icon group box, picture box and size label are returned as live controls. Shared code can
    ''' then show, hide or size them on this form.
    ''' </summary>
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

    ''' <summary>
    ''' Returns Nothing; there is no initial-temperature label to hand back.
    ''' </summary>
    Public ReadOnly Property cLBL_InitialTemperature() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Implements cTab_Specs by returning the notes tab page TAB_Notes. Shared code that addresses
    ''' the specs tab works on that page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs() As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property

    ''' <summary>
    ''' Live design factor and elevation text boxes; values typed by the user are read straight from
    ''' them.
    ''' </summary>
    Public ReadOnly Property cTXT_DesignFactorJct() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return TXT_DesignFactorJct
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, as do the initial pressure and initial temperature text boxes that follow.
    ''' </summary>
    Public ReadOnly Property cTXT_ElevationOut() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the notes text box that sits on TAB_Notes, the page also returned by cTab_Specs.
    ''' </summary>
    Public ReadOnly Property cTXT_Notes() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property

    ''' <summary>
    ''' The head/pressure choice for initial pressure returns Nothing for both options.
    ''' </summary>
    Public ReadOnly Property cOPT_InitialPressureHead() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressurePressure() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the same OPT_ApplyTransient_Ignore control as cOPT_ApplyTransient_Ignore further
    ''' down. A check made through one interface member shows through the other.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

    ''' <summary>
    ''' Same control as cOPT_ApplyTransient_None further down; both interface names lead to
    ''' OPT_ApplyTransient_None.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientNone() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property

    ''' <summary>
    ''' The interface's infinite-pipe option resolves to the form's no-reflections radio button.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return OPT_ApplyTransient_NoReflections
        End Get
    End Property

    ''' <summary>
    ''' All four special-condition options return Nothing. Code that loops over them to read or set
    ''' a choice must skip each one.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The base area type combo, user base area text box, its units combo and the base area text
    ''' box all return Nothing.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' One property answers cLBL_ConnectedPipe_Upstream on both interfaces and returns Nothing for
    ''' each. The downstream label below also returns Nothing.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, and so do the loss text box and loss label that follow.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants() As System.Windows.Forms.Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cTXT_Loss() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Builds a new RENVEVIAComboBox on every read, and the new box is never added to the form.
    ''' Items or a selection set on one read are gone on the next, and nothing the user sees
    ''' changes.
    ''' </summary>
    Public ReadOnly Property cCMB_TransientModel() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property

    ''' <summary>
    ''' Transient-interface twin of cOPT_ApplyTransientNone; both return OPT_ApplyTransient_None.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property

    ''' <summary>
    ''' Transient-interface twin of cOPT_ApplyTransientIgnore, returning the same
    ''' OPT_ApplyTransient_Ignore.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_Ignore() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

    ''' <summary>
    ''' This returns the form's OPT_ApplyTransient_NoReflections control, the same one that is
    ''' reached through cOPT_ApplyTransientInfinitePipe.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransient_NoReflections() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return OPT_ApplyTransient_NoReflections
        End Get
    End Property

    ''' <summary>
    ''' With the three properties after it, returns the form's four start-transient radio buttons
    ''' (time, single, dual cyclic, dual sequential) as live controls.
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
    ''' First-event tab page. The properties from here through cCMB_EventSecondLocation_FirstEvent
    ''' return its panel, labels, combo boxes and value text box, all live.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_FirstEvent() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_FirstEvent
        Get
            Return TAB_Event_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' The interface member cFRM_EventTab_First maps to the field FRM_EventTab_FirstEvent.
    ''' </summary>
    Public ReadOnly Property cFRM_EventTab_First() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_EventTab_First
        Get
            Return FRM_EventTab_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' The first-event labels (parameter, operator, value, first object, second object) are
    ''' returned so shared code can set their captions or visibility.
    ''' </summary>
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

    ''' <summary>
    ''' The event value text box and its units combo go together. A number typed here is read in the
    ''' unit selected in cCMB_EventValueUnits_FirstEvent.
    ''' </summary>
    Public ReadOnly Property cTXT_EventValue_FirstEvent() As System.Windows.Forms.TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_FirstEvent
        Get
            Return TXT_EventValue_FirstEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventValueUnits_FirstEvent() As UnitComboBox Implements iCommonJunctionTransientform.cCMB_EventValueUnits_FirstEvent
        Get
            Return CMB_EventValueUnits_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' First and second object combos each pair with a location combo, returned by the next
    ''' property in each case.
    ''' </summary>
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
    ''' Second-event tab page. The members from here mirror the first-event ones, each returning the
    ''' matching _SecondEvent control.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_SecondEvent() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_SecondEvent
        Get
            Return TAB_Event_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' The interface member cFRM_EventTab_Second maps to the field FRM_EventTab_SecondEvent.
    ''' </summary>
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

    ''' <summary>
    ''' The second-event value text box pairs with cCMB_EventValueUnits_SecondEvent for its units,
    ''' as in the first event.
    ''' </summary>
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

    ''' <summary>
    ''' Returns the live first-object combo of the second event, matching
    ''' cCMB_EventFirstObject_FirstEvent for the first event.
    ''' </summary>
    Public ReadOnly Property cCMB_EventFirstObject_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstObject_SecondEvent
        Get
            Return CMB_EventFirstObject_SecondEvent
        End Get
    End Property

#End Region

End Class
