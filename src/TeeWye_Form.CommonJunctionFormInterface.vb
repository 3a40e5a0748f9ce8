' Adapts the tee/wye junction editing form to the iCommonJunctionForm interface, so shared
' junction code can work with it through one contract instead of the concrete form. Most members
' forward straight to the form's own controls and its index and usage fields, so reading or
' writing through the interface acts on the same state the form itself uses. For inputs this form
' has no matching control for, the member builds a new control that belongs to no container on
' every read, or returns Nothing in one case, so anything written through it never reaches the
' form. cSetupFormBeforeLoad simply forwards to the form's own SetupFormBeforeLoad.
Partial Class TeeWye_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

    ''' <summary>
    ''' Declared WithEvents so handlers in this class can bind with Handles clauses; assigning a
    ''' different control to any of these fields moves those handlers from the old control to the
    ''' new one.
    ''' </summary>
    Public WithEvents FRM_TransCalcMethod As System.Windows.Forms.GroupBox
    Public WithEvents CMB_TansKCalc As RENVEVIAComboBox
    Public WithEvents TXT_MaxKValue As System.Windows.Forms.TextBox
    Public WithEvents LBL_MaxKValue As System.Windows.Forms.Label
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label

    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    Public WithEvents BTN_Flip As System.Windows.Forms.Button
    Public WithEvents BTN_FlipY As System.Windows.Forms.Button

    ''' <summary>
    ''' Delegates to SetupFormBeforeLoad with no extra work, so any setup that must run before load
    ''' belongs in that method rather than here.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements Junction_Mod.iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub

    Private Property IsLoadingUnits As Boolean

    ''' <summary>
    ''' Reads and writes the form's own JumpToPipeIndex field, so a value set through the interface
    ''' is exactly what the form later sees.
    ''' </summary>
    Public Property cJumpToPipeIndex As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Pass-through to JumpToJctIndex, sharing that field with the form in the same way as the pipe
    ''' index above.
    ''' </summary>
    Public Property cJumpToJctIndex As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(value As Integer)
            JumpToJctIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live combo box, so shared code that fills or reads it changes what the user sees
    ''' on this form.
    ''' </summary>
    Public ReadOnly Property cCMB_CustomList As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_CustomList
        Get
            Return CMB_CustomList
        End Get
    End Property

    Public ReadOnly Property cCMB_Name As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property

    ''' <summary>
    ''' Shared code and the form read and write one CurrentJctIndex field, so setting it here
    ''' changes which junction the form treats as current.
    ''' </summary>
    Public Property cCurrentJctIndex As Integer Implements Junction_Mod.iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(value As Integer)
            CurrentJctIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Pass-through to FormUsage; the form and shared code see the same usage value.
    ''' </summary>
    Public Property cFormUsage As GlobalDeclarations.specwinUsageEnum Implements Junction_Mod.iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = value
        End Set
    End Property

    ''' <summary>
    ''' This form keeps no raw data file name: the getter returns an empty string on every read and
    ''' the setter discards whatever value is assigned.
    ''' </summary>
    Public Property cRawDataFileName As String Implements Junction_Mod.iCommonJunctionForm.cRawDataFileName
        Get
            Return ""
        End Get
        Set(value As String)
        End Set
    End Property

    Public ReadOnly Property cTXT_JctNumber As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_DefaultIconSize As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayName As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayNumber As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property

    ''' <summary>
    ''' There is no elevation-same checkbox on this form; each read builds a new CheckBox in no
    ''' container, so Checked reads False and anything set on it is lost by the next read.
    ''' </summary>
    Public ReadOnly Property cCHK_ElevationSame As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return New System.Windows.Forms.CheckBox()
        End Get
    End Property

    ''' <summary>
    ''' The unit combo boxes below are returned live, so unit changes made through the interface act
    ''' on the form's own controls.
    ''' </summary>
    Public ReadOnly Property cCMB_ElevationUnits As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_ElevationUnits
        Get
            Return CMB_ElevationUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_IconSize As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_IconSize
        Get
            Return CMB_IconSize
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialPressureUnits As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return CMB_InitialPressureUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialTemperatureUnits As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return CMB_InitialTemperatureUnits
        End Get
    End Property

    ''' <summary>
    ''' Returns the form's FormJctObj field, giving shared code the same junction object the form
    ''' edits.
    ''' </summary>
    Public ReadOnly Property cFormJCTObj As JunctionCommon Implements iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

    Public ReadOnly Property cFRM_Icon As System.Windows.Forms.GroupBox Implements Junction_Mod.iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property

    Public ReadOnly Property cIMG_Icon As System.Windows.Forms.PictureBox Implements Junction_Mod.iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property

    Public ReadOnly Property cLBL_IconSize As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property

    Public ReadOnly Property cLBL_InitialTemperature As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property

    ''' <summary>
    ''' The specs slot is filled by TAB_Notes, so code that works on the specs tab through the
    ''' interface acts on the notes tab page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property

    Public ReadOnly Property cTXT_DesignFactorJct As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return TXT_DesignFactorJct
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the elevation-same checkbox: a new TextBox per read, so text written to it
    ''' is never displayed or kept.
    ''' </summary>
    Public ReadOnly Property cTXT_ElevationOut As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return New System.Windows.Forms.TextBox()
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property

    ''' <summary>
    ''' The two initial pressure options map to the form's real Head and Pressure radio buttons, so
    ''' setting one through the interface updates the form.
    ''' </summary>
    Public ReadOnly Property cOPT_InitialPressureHead As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressurePressure As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property

    ''' <summary>
    ''' Each of the three transient options is a fresh RadioButton per read; all read as unchecked,
    ''' and checking one does not clear the others because they share no container.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientNone As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    ''' <summary>
    ''' The None, Alt1 and Alt2 special conditions follow the same fresh-RadioButton pattern, so
    ''' none of them ever reads as checked.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_None As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt1 As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2 As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    ''' <summary>
    ''' Unlike the placeholders around it, this returns Nothing, so a caller must test for Nothing
    ''' before using any of its members or a NullReferenceException follows.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3 As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' A new instance is built on each read, so nothing selected or typed into it survives to the
    ''' next read.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return New RENVEVIAComboBox()
        End Get
    End Property

    ''' <summary>
    ''' The user base area text box, its unit combo and the base area text box below are all built
    ''' fresh per read, so values written to them are dropped.
    ''' </summary>
    Public ReadOnly Property cTXT_UserBaseArea As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return New System.Windows.Forms.TextBox()
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return New UnitComboBox()
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_BaseArea
        Get
            Return New System.Windows.Forms.TextBox()
        End Get
    End Property

    ''' <summary>
    ''' The upstream and downstream labels are new Label objects each time, so text assigned to them
    ''' is never shown on this form.
    ''' </summary>
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return New System.Windows.Forms.Label()
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return New System.Windows.Forms.Label()
        End Get
    End Property

    ''' <summary>
    ''' The button is built per read and placed in no container, so the user cannot click it and
    ''' handlers attached to it are not raised by the form.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionForm.cBTN_Constants
        Get
            Return New System.Windows.Forms.Button()
        End Get
    End Property

    ''' <summary>
    ''' The loss text box and its label are new instances on each read, so text written to either is
    ''' never displayed or stored.
    ''' </summary>
    Public ReadOnly Property cTXT_Loss As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Loss
        Get
            Return New System.Windows.Forms.TextBox()
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_Loss
        Get
            Return New System.Windows.Forms.Label()
        End Get
    End Property
End Class
