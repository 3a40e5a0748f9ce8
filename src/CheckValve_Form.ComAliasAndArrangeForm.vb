' Adapts the shared junction dialog to a check valve and exposes its controls and state through
' three interfaces, so common junction, curve-data and optimization code can drive the form
' without knowing its field names. The interface properties are pass-throughs to the form's own
' fields and controls. ArrangeForm hides, moves and relabels controls according to XTSEnabled,
' automated sizing use, the cost mode and ComplexityLevel. SetFormObj builds the temporary
' JunctionCommon that cFormJctObj hands out and that TransferOptimizationData writes its flag
' into, and SetupReadOnly turns the dialog into a view-only window.
Option Explicit On

Partial Friend Class CheckValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

    ''' <summary>
    ''' WithEvents lets handlers declared with a Handles clause bind to this grid; ArrangeForm
    ''' passes it to SetGridMaxRows with 1, as it does the loss multiplier grid.
    ''' </summary>
    Public WithEvents GRD_CvVsTheta As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_DynamicPerf As System.Windows.Forms.Label
    ''' <summary>
    ''' Filled by LoadCheckValveDynamicPerfTypes during ArrangeForm, but hidden there along with its
    ''' label and picture.
    ''' </summary>
    Public WithEvents CMB_DynPerformance As RENVEVIAComboBox
    Public WithEvents LBL_ValveOrientationAngle As System.Windows.Forms.Label
    Public WithEvents LBL_FullyOpenAngle As System.Windows.Forms.Label
    Public WithEvents BTN_Help_SubmergedWeight As System.Windows.Forms.Button
    Public WithEvents BTN_Help_SwingCheckInertia As System.Windows.Forms.Button
    Public WithEvents OPT_ValveOrientation_SpecifyAngle As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ValveOrientation_Vertical As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ValveOrientation_Horizontal As System.Windows.Forms.RadioButton

#Region "ComAlias"
    ''' <summary>
    ''' Lets a caller holding only iCommonJunctionForm run the form's setup routine before the form
    ''' is shown.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub
    ''' <summary>
    ''' Each c-prefixed read/write property below passes values straight to and from the form's own
    ''' field with no checks, so a value set through the interface is exactly what form code later
    ''' reads.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property
    Public Property cJumpToJctIndex() As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal value As Integer)
            JumpToJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only control accessors return the live control instance, so callers change the control
    ''' on this form directly rather than a copy of its settings.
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
    Public Property cCurrentJctIndex() As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(ByVal value As Integer)
            CurrentJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Goes through the FormUsage property rather than the backing field, so setting global edit
    ''' via the interface also hides the status tab.
    ''' </summary>
    Public Property cFormUsage() As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = value
        End Set
    End Property
    Public Property cRawDataFileName() As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return RawDataFileName
        End Get
        Set(ByVal value As String)
            RawDataFileName = value
        End Set
    End Property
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
    Public ReadOnly Property cCHK_ElevationSame() As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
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
    Public ReadOnly Property cTab_Specs() As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property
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
    Public ReadOnly Property cTXT_ElevationOut() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return TXT_ElevationOut
        End Get
    End Property
    Public ReadOnly Property cTXT_InitialPressure() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property
    Public ReadOnly Property cTXT_InitialTemperature() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property
    Public ReadOnly Property cTXT_Notes() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property
    Public ReadOnly Property cOPT_InitialPressureHead() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property
    Public ReadOnly Property cOPT_InitialPressurePressure() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return OPT_ApplyTransient_Ignore
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientNone() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return OPT_ApplyTransient_None
        End Get
    End Property
    ''' <summary>
    ''' Returns a new RadioButton on every call that is never added to the form, so its Checked
    ''' state starts False and any change made through it is lost on the next call.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return OPT_SpecialCondition_None
        End Get
    End Property
    ''' <summary>
    ''' Alt1 maps to the closed special condition and Alt2 to the open one.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return OPT_SpecialCondition_Closed
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return OPT_SpecialCondition_Open
        End Get
    End Property
    ''' <summary>
    ''' Callers of the interface get Nothing for Alt3 and have to handle it before using the result.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return CMB_BaseAreaType
        End Get
    End Property
    Public ReadOnly Property cTXT_UserBaseArea() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return TXT_UserBaseArea
        End Get
    End Property
    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return CMB_UserBaseAreaUnits
        End Get
    End Property
    Public ReadOnly Property cTXT_BaseArea() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return TXT_BaseArea
        End Get
    End Property
    ''' <summary>
    ''' One property serves both interfaces. The setter only replaces the field reference; it does
    ''' not place the new label on the form or take the old one off.
    ''' </summary>
    Public Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iSpecWinOptimization.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            LBL_ConnectedPipe_Upstream = value
        End Set
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property
    Public ReadOnly Property cBTN_Constants() As System.Windows.Forms.Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return BTN_Constants
        End Get
    End Property
    Public ReadOnly Property cTXT_Loss() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return TXT_Loss
        End Get
    End Property
    Public ReadOnly Property cLBL_Loss() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return LBL_Loss
        End Get
    End Property
    Public ReadOnly Property cGRA_Curve() As RENVEVIAGraph Implements iSpecWinCurveData.cGRA_Curve
        Get
            Return GRA_Curve
        End Get
    End Property
    ''' <summary>
    ''' Holds a reference to a RawDataSet; setting it swaps which object the form and curve-data
    ''' code both see.
    ''' </summary>
    Public Property cTempRawDataObj() As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
        Get
            Return TempRawDataObj
        End Get
        Set(ByVal value As RawDataSet)
            TempRawDataObj = value
        End Set
    End Property
    Public ReadOnly Property cFRM_LossModel() As System.Windows.Forms.GroupBox Implements iSpecWinCurveData.cFRM_LossModel
        Get
            Return FRM_LossModel
        End Get
    End Property
    Public ReadOnly Property cIMG_Equation() As System.Windows.Forms.PictureBox Implements iSpecWinCurveData.cIMG_Equation
        Get
            Return IMG_Equation
        End Get
    End Property
    Public ReadOnly Property cTXT_MaxAxisValue() As System.Windows.Forms.TextBox Implements iSpecWinCurveData.cTXT_MaxAxisValue
        Get
            Return TXT_MaxAxisValue
        End Get
    End Property
    Public ReadOnly Property cBTN_UpdateGraph() As System.Windows.Forms.Button Implements iSpecWinCurveData.cBTN_UpdateGraph
        Get
            Return BTN_UpdateGraph
        End Get
    End Property
    ''' <summary>
    ''' Implements both interfaces' junction-object members; VB matches cFormJCTObj and cFormJctObj
    ''' without regard to case. The object returned is the one SetFormObj creates.
    ''' </summary>
    Public ReadOnly Property cFormJctObj() As JunctionCommon Implements iSpecWinCurveData.cFormJctObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property
    Public ReadOnly Property cGRD_Constants() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinCurveData.cGRD_Constants
        Get
            Return GRD_Constants
        End Get
    End Property
    Public ReadOnly Property cGRD_LossMultiplier() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinOptimization.cGRD_LossMultiplier
        Get
            Return GRD_LossMultiplier
        End Get
    End Property
    Public Property cCMB_MultiplierDiameterUnits() As UnitComboBox Implements iSpecWinOptimization.cCMB_MultiplierDiameterUnits
        Get
            Return CMB_MultiplierDiameterUnits
        End Get
        Set(ByVal value As UnitComboBox)
            CMB_MultiplierDiameterUnits = value
        End Set
    End Property
    Public Property cLBL_OptionalColor() As System.Windows.Forms.Label Implements iSpecWinOptimization.cLBL_OptionalColor
        Get
            Return LBL_OptionalColor
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            LBL_OptionalColor = value
        End Set
    End Property
#End Region

#Region "Form Properties"

    ''' <summary>
    ''' Auto-property, so it starts False until form code sets it.
    ''' </summary>
    Private Property IsLoadingUnits As Boolean

#End Region

#Region "Form Setup"
    ''' <summary>
    ''' Hides and repositions controls on the shared layout, relabels frames for check-valve use and
    ''' picks tab visibility. It runs top to bottom, so later blocks can override earlier ones. For
    ''' example, the complexity block hides the sizing tab even after the cost branch renamed and
    ''' showed it.
    ''' </summary>
    Private Sub ArrangeForm()

        CommonControls.SetFormStyles(Me, 0)

        'hide labels
        Me.LBL_ElevationIn.Visible = False
        ' Only a single elevation is shown, so the outlet elevation field, its label and the
        ' same-elevation checkbox are hidden.
        Me.LBL_ElevationOut.Visible = False
        Me.TXT_ElevationOut.Visible = False
        Me.CHK_ElevationSame.Visible = False

        'adjust labels
        Me.TXT_Elevation.Left = 18 : Me.CMB_ElevationUnits.Left = 85 : Me.FRM_Elevation.Height = 51
        'hide stg option
        Me.OPT_DeltaPressureType_Head.Visible = False
        ' The head/pressure choice for delta pressure is hidden, as are the inertia, swing-check,
        ' Cv data and dynamic performance groups.
        Me.OPT_DeltaPressureType_Pressure.Visible = False
        Me.FRM_InertiaModel.Visible = False
        Me.FRM_SwingCheck_Model.Visible = False
        Me.FRM_ValveCvData.Visible = False
        Me.LBL_DynamicPerf.Visible = False
        Me.CMB_DynPerformance.Visible = False
        Me.PIC_DynamicPerf.Visible = False
        Me.LBL_ThorleyReference.Visible = False

        ' The delta-pressure frame is shown only when XTSEnabled is True.
        If XTSEnabled = True Then Me.FRM_DeltaPressure.Visible = True Else Me.FRM_DeltaPressure.Visible = False

        'change captions
        Me.Height = 554
        ' The specs tab gets 380 px inside the 554 px form height.
        Me.TAB_Specs.Height = 380
        ' Moves the delta pressure row up to the close-velocity row. The label sits 3 px below the
        ' textbox top so its text lines up with the textbox text.
        Me.TXT_DeltaPressure.Top = Me.TXT_CloseVelocity.Top : Me.CMB_DeltaPressureUnits.Top = Me.CMB_CloseVelocityUnits.Top : Me.LBL_DeltaPressure.Top = Me.TXT_DeltaPressure.Top + 3
        Me.FRM_LossModel.Text = "Subsonic Loss Model"
        ' An ampersand in Text marks the next letter as the access key, so here N is underlined
        ' and Alt+N reaches the option.
        Me.OPT_Loss_Cv.Text = "Cv (A&NSI/ISA)"
        Me.FRM_RestrictedArea.Text = "C&dA (for Sonic Choking - optional)"
        Me.FRM_DeltaPressure.Text = "Delta &Pressure to Reopen"
        Me.OPT_InitialPressure_Head.Visible = False : Me.OPT_InitialPressure_Pressure.Visible = False

        Me.TAB_OpeningTransient.Image = My.Resources.aft16_Flag_Blue
        Me.TAB_ClosingTransient.Image = My.Resources.aft16_Flag_Green


        'ADVANCED USER STUFF
        Me.TAB_Transient.TabVisible = False
        ' With no automated sizing in use, the Sizing tab becomes a Cost tab in full-cost mode and
        ' is hidden otherwise. The constraint list and its buttons are hidden either way, and the
        ' loss multiplier tab is hidden too. With sizing in use, only the Sizing tab is hidden.
        If IsAutomatedSizingUsedAny() = False Then
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                Me.TAB_Sizing.Text = "Cost"
                Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                Me.OPT_IncludeCost_All.Visible = False
                ' Reclaims the 20 px left by hiding the third cost option.
                Me.FRM_Sizing.Height -= 20
                Me.FRM_Sizing.Text = "Cost Report"
            Else
                Me.TAB_Sizing.TabVisible = False
            End If
            Me.LST_Constraints.Visible = False
            Me.LBL_Constraints.Visible = False
            Me.BTN_SizingSummary.Visible = False
            Me.BTN_Constraints.Visible = False
            Me.BTN_SelectConstraint_All.Visible = False
            Me.BTN_SelectConstraint_None.Visible = False
            Me.BTN_SelectConstraint_Invert.Visible = False

            ' Moves the cost description and list down 8 px and fixes the list height at 212. The
            ' set-cost button then sits 6 px below the list. For example, a list whose Top becomes
            ' 58 puts the button at 58 + 212 + 6 = 276.
            Me.LBL_CostDBDesc.Top += 8
            Me.LST_CostsInfo.Top += 8
            Me.LST_CostsInfo.Height = 212 'lst_costsinfo
            Me.BTN_SetJctCost.Top = Me.LST_CostsInfo.Top + Me.LST_CostsInfo.Height + 6

            'AUTOMATED
            Me.TAB_LossMultipliers.TabVisible = False
        Else
            Me.TAB_Sizing.TabVisible = False
        End If

        'FORMAT GRIDS
        SetTabStopsInRENVEVIAListBox(Me.LST_CostsInfo, New Integer() {50})
        SetGridMaxRows(Me.GRD_LossMultiplier, 1)
        SetGridMaxRows(Me.GRD_CvVsTheta, 1)

        'Dynamic Performance Types
        LoadCheckValveDynamicPerfTypes()
        Me.PIC_CheckValveDiagram.Image = My.Resources.swing_check_valve
        Me.PIC_DynamicPerf.Image = My.Resources.CheckValveThorley
        Me.PIC_ValveOrientationAngle.Image = My.Resources.Pipe_Slope_Angle

        ''SIMPLICITY 100
        If Not (ComplexityLevel < 100) Then
            ' Not (ComplexityLevel < 100) holds for 100 and above. That level hides design alerts,
            ' sizing, initial temperature and the design frame, and compacts the initial pressure
            ' area.
            Me.TAB_DesignAlerts.TabVisible = False
            Me.TAB_Sizing.TabVisible = False
            Me.LBL_InitialTemperature.Visible = False
            Me.TXT_InitialTemperature.Visible = False
            Me.CMB_InitialTemperatureUnits.Visible = False
            Me.TXT_InitialPressure.Top += 5
            Me.CMB_InitialPressureUnits.Top += 5
            ' Matches the initial pressure frame height to the display frame and places the icon
            ' frame 7 px below it. For example, a frame at Top 200 with Height 60 puts the icon
            ' frame at 267.
            Me.FRM_InitialPressure.Height = Me.FRM_Display.Height
            Me.FRM_Design.Visible = False
            Me.FRM_Icon.Top = Me.FRM_InitialPressure.Top + Me.FRM_InitialPressure.Height + 7
        End If

        'COMMON CONTROLS
        Me.TAB_Specs.SelectedIndex = 0 'force to the specs tab

    End Sub

    ''' <summary>
    ''' The setter hides the status tab only for global edit and never shows it again, so leaving
    ''' global edit afterwards keeps the tab hidden.
    ''' </summary>
    Public Property FormUsage() As specwinUsageEnum
        Get
            Return mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            ' The field is stored before the check, so the getter reports the new usage even when
            ' the tab stays as it was.
            mvarFormUsage = Value
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                Me.TAB_Status.TabVisible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Replaces any previous junction object with a fresh JunctionCommon. It is marked temporary
    ''' before InitializeJctType(10) runs, and it is the object exposed through cFormJctObj and
    ''' written by TransferOptimizationData.
    ''' </summary>
    Private Sub SetFormObj()

        'set junction object used within the form
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        FormJctObj.ThisIsATempObj = True
        With FormJctObj
            .InitializeJctType(10)
        End With

    End Sub

    ''' <summary>
    ''' Turns the three cost radio buttons into OptimizeFlag values: do-not-include gives 0, cost
    ''' report only gives 2, and include all gives 3. The value 1 is never written here, and if no
    ''' button is checked the flag keeps its previous value.
    ''' </summary>
    Private Sub TransferOptimizationData()

        'This routine assumes that default minamd max vasl are present in optimization screen
        If EXE_Mode = False Then 'In crash conditions, we get into a loop here, therefore on error helps
            'we dont want anything here for release version
        Else
            ' Errors are suppressed for the rest of the routine only when EXE_Mode is True. When
            ' it is False, errors propagate to the caller as usual.
            On Error Resume Next
        End If

        ' FormJctObj has to exist first, normally from SetFormObj. If it is Nothing and EXE_Mode
        ' is False, this line raises an error.
        With FormJctObj.JCheckValve

            'UPDATE THE BASIC DATA ITEMS
            If Me.OPT_IncludeCost_DoNotInclude.Checked = True Then
                .OptimizeFlag = 0
            ElseIf Me.OPT_IncludeCost_CostReportOnly.Checked = True Then
                .OptimizeFlag = 2
            ElseIf Me.OPT_IncludeCost_All.Checked = True Then
                .OptimizeFlag = 3
            End If

        End With

    End Sub

    ''' <summary>
    ''' Turns the dialog into view-only mode. OK is hidden, Cancel becomes Close, and jumping,
    ''' same-as and custom list selection are disabled.
    ''' </summary>
    Private Sub SetupReadOnly()

        'Hide Some Buttons Make label OK button
        Me.BTN_OK.Visible = False
        Me.BTN_Cancel.Text = "Close"
        Me.BTN_Jump.Enabled = False
        Me.CMB_SameAs.Enabled = False
        Me.LBL_SameAs.Enabled = False
        Me.CMB_CustomList.Enabled = False
        Me.LBL_CustomList.Enabled = False
        ' The read-only label takes the hidden OK button's Left and Top. A hidden control keeps
        ' its coordinates, so the label appears where OK used to be.
        With Me.LBL_ReadOnly
            .Left = Me.BTN_OK.Left
            .Top = Me.BTN_OK.Top
            .Visible = True
        End With

    End Sub
#End Region

End Class
