' Holds part of the check-valve force-balance form: controls for counterweight and fluid mass,
' flags for which valve dimensions are active, the constructor that sets defaults, and the setup
' of the loss-versus-position grid headers. Every flag property stores its value and then calls
' UpdateValvePicture, so the valve image follows each change. The constructor sets LoadFlag to
' True before setup and back to False at the end, so ToggleHighlightTwice does nothing during
' construction. The data-transfer routines read FormJctObj, so the constructor assigns it before
' building the grid headers.
Option Strict Off
Option Explicit On

Partial Class CheckValveForceBalance_Form
    Inherits System.Windows.Forms.Form

#Region "Controls"
    Public WithEvents OPT_FluidMass_None As RadioButton
    Public WithEvents CMB_FluidMass_UserUnits As UnitComboBox
    Public WithEvents TXT_FluidMass_User As Global.System.Windows.Forms.TextBox
    Public WithEvents OPT_FluidMass_User As RadioButton
    Public WithEvents OPT_FluidMass_Calculated As RadioButton
    Public WithEvents TXT_Counterweight_CG As Global.System.Windows.Forms.TextBox
    Public WithEvents LBL_Counterweight_CG As Label
    Public WithEvents TXT_Counterweight_LeverWeight As Global.System.Windows.Forms.TextBox
    Public WithEvents CMB_Counterweight_CGUnits As UnitComboBox
    Public WithEvents CMB_Counterweight_WeightUnits As UnitComboBox
    Public WithEvents LBL_Counterweight_LeverWeight As Label
    Public WithEvents LBL_Counterweight_LeverInertia As Label
    Public WithEvents TXT_Counterweight_LeverInertia As Global.System.Windows.Forms.TextBox
    Public WithEvents CMB_Counterweight_InertiaUnits As UnitComboBox
    Public WithEvents LBL_Counterweight_AngleUnits As Label
    Public WithEvents LBL_Counterweight_LeverAngle As Label
    Public WithEvents TXT_Counterweight_LeverAngle As Global.System.Windows.Forms.TextBox
#End Region

#Region "Form Variable Declarations"
    ''' <summary>
    ''' With Option Strict Off and no As clause, this field is typed Object and holds the enum value
    ''' boxed.
    ''' </summary>
    Private FormUsage = specwinUsageEnum.specwinUsageNormal
    ''' <summary>
    ''' True only while the constructor runs; ToggleHighlightTwice returns at once while it is set.
    ''' </summary>
    Private LoadFlag As Boolean = False
    Private Rotate As Integer = 0

    'These variables are added to allow an enable of only active lengths, areas, etc.
    'Made private variables to have an implicit set that updates the image
    Private mLengthActive As Boolean = False
    Private mAreaActive As Boolean = False
    Private mWeightActive As Boolean = False
    Private mInertiaActive As Boolean = False
    Private mThetaActive As Boolean = False
    Private mSpringActive As Boolean = False
    Private mTorqueForceActive As Boolean = False
    Private mAlphaActive As Boolean = False

    ''' <summary>
    ''' These counterweight flags work like the ones above. Writing a backing field directly skips
    ''' both the redraw and the exclusion between BaseRefActive and CWRefActive.
    ''' </summary>
    Private mBaseCWActive As Boolean = False
    Private mBaseRefActive As Boolean = False
    Private mCWRefActive As Boolean = False
    Private mCWInertiaActive As Boolean = False
    Private mCWLengthActive As Boolean = False
    Private mCWWeightActive As Boolean = False
    Private mCWBetaActive As Boolean = False

    ''' <summary>
    ''' Each assignment causes a redraw, so setting several flags in a row redraws the picture once
    ''' per flag.
    ''' </summary>
    Private Property LengthActive As Boolean
        Get
            Return mLengthActive
        End Get

        Set(value As Boolean)
            mLengthActive = value
            UpdateValvePicture()
        End Set
    End Property

    Private Property AreaActive As Boolean
        Get
            Return mAreaActive
        End Get
        Set(value As Boolean)
            mAreaActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property WeightActive As Boolean
        Get
            Return mWeightActive
        End Get
        Set(value As Boolean)
            mWeightActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property InertiaActive As Boolean
        Get
            Return mInertiaActive
        End Get
        Set(value As Boolean)
            mInertiaActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property ThetaActive As Boolean
        Get
            Return mThetaActive
        End Get
        Set(value As Boolean)
            mThetaActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property SpringActive As Boolean
        Get
            Return mSpringActive
        End Get
        Set(value As Boolean)
            mSpringActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property TorqueForceActive As Boolean
        Get
            Return mTorqueForceActive
        End Get
        Set(value As Boolean)
            mTorqueForceActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property AlphaActive As Boolean
        Get
            Return mAlphaActive
        End Get
        Set(value As Boolean)
            mAlphaActive = value
            UpdateValvePicture()
        End Set
    End Property

    Private Property BaseCWActive As Boolean
        Get
            Return mBaseCWActive
        End Get
        Set(value As Boolean)
            mBaseCWActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property BaseRefActive As Boolean
        Get
            Return mBaseRefActive
        End Get
        Set(value As Boolean)
            ' If BaseRefActive is set to True while CWRefActive is True, this setter clears
            ' CWRefActive through its property. That setter sees False, so the inner If fails and
            ' there is no further recursion, and it redraws. Control then returns here and the
            ' picture redraws a second time. Setting False never clears the other flag.
            mBaseRefActive = value
            'will cause mCWRefActive to cascade 
            If value And CWRefActive Then CWRefActive = False
            UpdateValvePicture()
        End Set
    End Property
    Private Property CWRefActive As Boolean
        Get
            Return mCWRefActive
        End Get
        Set(value As Boolean)
            ' This is the mirror of BaseRefActive: setting True clears BaseRefActive, so the
            ' properties never leave both flags True.
            mCWRefActive = value
            'will cause mBaseRefActive to cascade 
            If value And BaseRefActive Then BaseRefActive = False
            UpdateValvePicture()
        End Set
    End Property
    Private Property CWInertiaActive As Boolean
        Get
            Return mCWInertiaActive
        End Get
        Set(value As Boolean)
            mCWInertiaActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property CWLengthActive As Boolean
        Get
            Return mCWLengthActive
        End Get
        Set(value As Boolean)
            mCWLengthActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property CWWeightActive As Boolean
        Get
            Return mCWWeightActive
        End Get
        Set(value As Boolean)
            mCWWeightActive = value
            UpdateValvePicture()
        End Set
    End Property
    Private Property CWBetaActive As Boolean
        Get
            Return mCWBetaActive
        End Get
        Set(value As Boolean)
            mCWBetaActive = value
            UpdateValvePicture()
        End Set
    End Property


#End Region

#Region "Form Initialization"
    ''' <summary>
    ''' The constructor stores the junction object in FormJctObj, fills the unit combos, applies
    ''' default selections and draws the picture once at the end. LoadFlag brackets the whole
    ''' sequence.
    ''' </summary>
    Friend Sub New(ByRef PassedFormJctObj As JunctionCommon)
        ' This call is required by the Windows Form Designer.
        LoadFlag = True
        InitializeComponent()
        Call SetFonts(Me)
        Call SetFormStyles(Me, 0)
        ' Add any initialization after the InitializeComponent() call.
        FormJctObj = PassedFormJctObj
        Call Load_Inertia_Units(CMB_DiskInertiaUnits)
        Call Load_Length_Units(CMB_LengthToCGUnits)
        Call Load_Area_Units(CMB_DiskAreaUnits)
        Call Load_Force_Units(CMB_DiskWeightUnits)
        Call Load_Mass_Units(CMB_FluidMass_UserUnits)
        FRM_ValveCvData.Text = "Valve Loss vs. Position (Θ)"
        LBL_FullyOpenAngle.Text = "Θ when Fully Open:"
        LBL_FullyClosedAngle.Text = "Θ when Fully Closed:"
        LBL_ValveOrientationAngle.Text = "α:"
        ' Must come after the FormJctObj assignment and the unit loads, because the headers read
        ' FormJctObj.JCheckValve.LossType and the selected length unit.
        Call LoadValveCvDataGridHeaders()
        ' Calculated fluid mass is the default, so the user mass entry and its unit combo start
        ' disabled.
        OPT_FluidMass_Calculated.Checked = True
        TXT_FluidMass_User.Enabled = False
        CMB_FluidMass_UserUnits.Enabled = False
        'Primary Inertia
        GRP_ValveOrientation.AFTChecked = False
        ' The orientation group is unchecked and reduced to a 24-pixel height. Horizontal
        ' orientation is selected with a fixed angle of 0 that cannot be edited.
        GRP_ValveOrientation.Height = 24
        OPT_ValveOrientation_Horizontal.Checked = True
        CMB_ValveOrientationAngle.Text = "0"
        CMB_ValveOrientationAngle.Enabled = False

        OPT_SwingCheck.Checked = True
        CHK_SwingEnableCounterweight.Checked = False
        GRP_CounterweightLever.Height = 24
        CHK_SwingIncludeSpring.Checked = False
        ' Calling the handler directly applies the spring-off state even when Checked was already
        ' False. CheckedChanged is raised only when the value actually changes.
        Call CHK_SwingIncludeSpring_CheckedChanged(Me, New System.EventArgs)
        CHK_SwingIncludeSpring.Visible = True
        GRP_SpringProperties.Text = ""
        ' A single explicit redraw after all defaults, since none of the flag properties were
        ' assigned above.
        Call UpdateValvePicture()
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Builds row 0 of GRD_CvVsTheta. A translating nozzle plug gets 3 columns: point, travel
    ''' length in the selected length unit, and loss coefficient. Any other type gets 4 columns,
    ''' adding angle and applied torque. The loss header reads Cv for K and Kv for KP; other loss
    ''' types leave it as it was.
    ''' </summary>
    Private Sub LoadValveCvDataGridHeaders()
        Dim i As Integer
        With GRD_CvVsTheta
            ' Primary Form
            If OPT_TranslatingNozzlePlug.Checked Then
                .Cols = 3
                .TextMatrix(0, 0) = "Data" & vbNewLine & "Point"
                .TextMatrix(0, 1) = "Travel Length (L)" & vbNewLine & CommonStrings.AddParen(CMB_LengthToCGUnits.SelectedItem.Name, False)
                Select Case FormJctObj.JCheckValve.LossType
                    Case LOSS_CHOICE.K
                        .TextMatrix(0, 2) = "Cv"
                    Case LOSS_CHOICE.KP
                        .TextMatrix(0, 2) = "Kv"
                End Select
                ' Height is computed from the old Bottom before Top moves, which keeps the bottom
                ' edge fixed. For example, with Bottom at 300 the height becomes 278 and Top 22,
                ' so Bottom stays at 300. The other branch does the same with 70.
                .Height = .Bottom - 22
                .Top = 22
            Else
                .Cols = 4
                .TextMatrix(0, 0) = "Data" & vbNewLine & "Point"
                .TextMatrix(0, 1) = "Θ (deg)"
                Select Case FormJctObj.JCheckValve.LossType
                    Case LOSS_CHOICE.K
                        .TextMatrix(0, 2) = "Cv"
                    Case LOSS_CHOICE.KP
                        .TextMatrix(0, 2) = "Kv"
                End Select
                .TextMatrix(0, 3) = "Applied" & vbNewLine & "Torque (" & GetCustomDisplayUnit(33, ComponentData.ParameterData.PreferredUnits(33)) & ")"
                .Height = .Bottom - 70
                .Top = 70
            End If
            ' Row 0 is the header, so data rows are numbered from 1. With 5 rows the labels are 1
            ' through 4.
            For i = 1 To .Rows - 1
                .TextMatrix(i, 0) = ToSTR(i)
            Next i
            .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            ' The fourth column's fixed and column alignment are set only when OPT_SwingCheck is
            ' checked.
            If OPT_SwingCheck.Checked Then .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

            .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
            If OPT_SwingCheck.Checked Then .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

            ' Resizes the grid after the header text and row labels are in place.
            Call SizeGridGenericTopBottomRowsOnly(GRD_CvVsTheta, 14, 0)
        End With
    End Sub

#End Region

#Region "Region form Events"

    ''' <summary>
    ''' A double-click on the form is handled as an F2 key press through the same key handler.
    ''' </summary>
    Private Sub CheckValveInertiaModel_DoubleClick(sender As Object, e As System.EventArgs) Handles Me.DoubleClick
        Call CheckValveInertiaModel_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
    End Sub
    ' Weirdness of picture box - This Works around a bug in the RTB software
    Private Sub ToggleHighlightTwice()
        ' Runs the F2 key handler twice in a row. It is skipped entirely during construction
        ' because LoadFlag is True.
        If LoadFlag = True Then Exit Sub
        Call CheckValveInertiaModel_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
        Call CheckValveInertiaModel_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
    End Sub
#End Region


#Region "Form Data (Transfer) Functions"

    ''' <summary>
    ''' Clears the inertia, CG length, area, weight, spring, closed-torque and angle text boxes. In
    ''' EXE_Mode, On Error Resume Next makes any failing statement get skipped instead of raising.
    ''' The open and closed angle boxes are cleared twice.
    ''' </summary>
    Private Sub Load_Inertia_Data()
        If EXE_Mode Then On Error Resume Next

        TXT_DiskInertia.Text = ""
        TXT_LengthToCG.Text = ""
        TXT_DiskArea.Text = ""
        TXT_DiskWeight.Text = ""
        TXT_SpringConstant.Text = ""
        TXT_ValveClosedTorque.Text = ""
        TXT_FullyOpenAngle.Text = ""
        TXT_FullyClosedAngle.Text = ""

        TXT_FullyOpenAngle.Text = ""
        TXT_FullyClosedAngle.Text = ""

        With FormJctObj.JCheckValve
        End With
    End Sub ' Load_Inertia_Data()
    ''' <summary>
    ''' JctDivlen(9) declares a Single array with indices 0 through 9, which is ten elements. In
    ''' EXE_Mode, errors here are suppressed in the same way as in Load_Inertia_Data.
    ''' </summary>
    Private Sub Transfer_Inertia_Data()

        Dim JctDivlen(9) As Single

        If EXE_Mode Then On Error Resume Next

        With FormJctObj.JCheckValve
        End With

    End Sub ' Transfer_Inertia_Data


#End Region


End Class
