' Publishes the relief valve form's shared junction controls and state through the common junction
' form interface, so code that holds any junction form by that interface can read and set them
' without knowing this form's type. Each c-prefixed property is a pass-through: getters return the
' form's own control or field, and setters write straight into the backing field with no check or
' conversion. A value set through the interface is therefore the same one the form's own code
' reads. cSetupFormBeforeLoad does no work of its own and forwards to SetupFormBeforeLoad. Option
' Strict Off allows late binding and implicit narrowing conversions everywhere in this file.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Class ReliefValve_Form
    Inherits Form
    Implements Junction_Mod.iCommonJunctionForm,
               Junction_Mod.iSpecWinCurveData,
               Junction_Mod.iSpecWinOptimization,
               Junction_Mod.iFillingDraining
    ''' <summary>
    ''' These fields are declared WithEvents so that Handles clauses on this form can bind to the
    ''' controls' events. Assigning a new control to any of these fields moves those handlers onto
    ''' the new instance.
    ''' </summary>
    Public WithEvents TXT_OrificeEffArea As TextBox
    Public WithEvents LBL_OrificeEffArea As Label
    Public WithEvents OPT_Loss_CdAConstant As RadioButton
    Public WithEvents CMB_API526Designation As RENVEVIAComboBox
    Public WithEvents LBL_API526Designation As Label
    Public WithEvents OPT_AreaSource_API526 As RadioButton
    Public WithEvents OPT_AreaSource_User As RadioButton
    Public WithEvents FRM_Cv_Xt As GroupBox
    Public WithEvents BTN_ShowCVOpenPctGraph As Button
    Public WithEvents TXT_CheckCvXt As TextBox
    Public WithEvents GRD_Cv_Xt As C1FlexGridClassic
    Public WithEvents LBL_OpenPctOptionalData As Label
    Public WithEvents TXT_ExitTemperature As TextBox
    Public WithEvents CMB_ExitTemperatureUnits As UnitComboBox
    Public WithEvents LBL_ExitTemperature As Label
    Public WithEvents FRM_FillingDrainingVentProperties As GroupBox
    Public WithEvents TXT_FillingDrainingGasTemperature As TextBox
    Public WithEvents CMB_FillingDrainingGasTemperatureUnits As UnitComboBox
    Public WithEvents TXT_FillingDrainingGasCdA As TextBox
    Public WithEvents CMB_FillingDrainingGasCdAUnits As UnitComboBox

    ''' <summary>
    ''' This only forwards the call. Callers that hold the form as iCommonJunctionForm reach exactly
    ''' the same setup code as the form's own direct calls, so any rules about call order come from
    ''' SetupFormBeforeLoad itself.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements Junction_Mod.iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' Get and Set pass straight through to JumpToPipeIndex with no range check. Any Integer,
    ''' including a negative one, is stored and returned as given.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToPipeIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' This works the same way as cJumpToPipeIndex, with JumpToJctIndex as the backing field, so it
    ''' also accepts any Integer unchecked.
    ''' </summary>
    Public Property cJumpToJctIndex() As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToJctIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is read-only, and callers get the combo box object itself. Changes they make to
    ''' its items or selection show up directly on this form.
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
    ''' CurrentJctIndex is read and written unchanged. Whatever a caller sets here is what the
    ''' form's own code sees as the current junction index.
    ''' </summary>
    Public Property cCurrentJctIndex() As Integer Implements Junction_Mod.iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(ByVal Value As Integer)
            CurrentJctIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Because Option Strict is Off, a caller can assign a plain Integer here. It converts
    ''' implicitly to specwinUsageEnum, and nothing checks that the number matches a defined member
    ''' of the enum.
    ''' </summary>
    Public Property cFormUsage() As GlobalDeclarations.specwinUsageEnum Implements Junction_Mod.iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = Value
        End Set
    End Property

    ''' <summary>
    ''' The file name is stored exactly as given, so Nothing or an empty string is kept as well.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements Junction_Mod.iCommonJunctionForm.cRawDataFileName
        Get
            Return RawDataFileName
        End Get
        Set(ByVal Value As String)
            RawDataFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' This and the read-only properties after it return the live control reference. With no
    ''' setter, callers cannot swap the control out, but they can change its text, checked state or
    ''' visibility.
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

    Public ReadOnly Property cCHK_ElevationSame() As System.Windows.Forms.CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return CHK_ElevationSame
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
    ''' The interface's specs tab slot is served by TAB_Notes on this form. Callers that use
    ''' cTab_Specs therefore act on that tab page.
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

    Public ReadOnly Property cTXT_ElevationOut() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return TXT_ElevationOut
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
    ''' The property names here drop the underscore that the field names carry, for example
    ''' OPT_InitialPressure_Head. Search by the field names when tracing these buttons through the
    ''' form's own code.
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
    ''' This file exposes the transient option only through this one radio button. It returns the
    ''' form's own RadioButton, so callers can read or set its checked state directly.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property

End Class
