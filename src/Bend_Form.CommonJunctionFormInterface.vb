' Lets shared junction-editing code drive this bend form through the iCommonJunctionForm and
' iSpecWinOptimization interfaces, so common routines can read and set its controls and state
' without knowing the concrete form type. Most interface members pass straight through to a form
' control or backing field, but some return a newly created, unparented control on each call or
' Nothing where a bend has no such control. ArrangeForm hides and repositions controls a bend does
' not use and decides tab visibility from sizing availability, cost mode and complexity level. The
' FormUsage setter hides the status tab for global edits, TransferOptimizationData turns the
' chosen include-cost option into the bend's OptimizeFlag, and SetupReadOnly turns the form into a
' view-only window.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors

Imports System.Math
Partial Friend Class Bend_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinOptimization

    ''' <summary>
    ''' Controls are declared WithEvents so Handles clauses can bind to their events; ArrangeForm
    ''' hides OPT_Type_3K, CMB_3K and BTN_3KInfo, so the 3K loss option is never offered on this
    ''' form.
    ''' </summary>
    Public WithEvents CMB_3K As RENVEVIAComboBox
    Public WithEvents OPT_Type_3K As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Loss3 As System.Windows.Forms.TextBox
    Public WithEvents LBL_Loss3 As System.Windows.Forms.Label
    Public WithEvents TXT_Loss2 As System.Windows.Forms.TextBox
    Public WithEvents LBL_Loss2 As System.Windows.Forms.Label
    Public WithEvents BTN_3KInfo As System.Windows.Forms.Button
    Public WithEvents OPT_Type_EquivLength As System.Windows.Forms.RadioButton
    Public WithEvents LBL_EquivLengthModified_Units As System.Windows.Forms.Label
    Public WithEvents LBL_EquivLength_Note As System.Windows.Forms.Label
    ''' <summary>
    ''' Design alert panel, list and selection buttons live on TAB_DesignAlerts, which ArrangeForm
    ''' hides whenever ComplexityLevel is 100 or more.
    ''' </summary>
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox

    ''' <summary>
    ''' ArrangeForm hides the equivalent length option, its combo and info button along with its
    ''' units label and note, so none of these is visible for a bend.
    ''' </summary>
    Public WithEvents BTN_EquivalentLengthInfo As Button
    Public WithEvents CMB_EquivalentLength As RENVEVIAComboBox
    Public WithEvents CMB_EquivLengthUnits As UnitComboBox

    Private Property IsLoadingUnits As Boolean

    ''' <summary>
    ''' Forwards to SetupFormBeforeLoad so common junction code can run the form's pre-load setup
    ''' through the interface.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements Junction_Mod.iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' Interface wrapper over JumpToPipeIndex; get and set pass straight through to that member.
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
    ''' Interface wrapper over JumpToJctIndex; get and set pass straight through.
    ''' </summary>
    Public Property cJumpToJctIndex() As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal value As Integer)
            JumpToJctIndex = value
        End Set
    End Property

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
    ''' Interface wrapper over CurrentJctIndex, the index of the junction being edited as held by
    ''' the form.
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
    ''' Routes through the FormUsage property below, so setting usage via the interface also runs
    ''' its status-tab rule.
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
    ''' Keeps no file name: the setter discards the value and the getter returns an empty string
    ''' regardless of what was set.
    ''' </summary>
    Public Property cRawDataFileName() As String Implements Junction_Mod.iCommonJunctionForm.cRawDataFileName
        Get
            Return ""
        End Get
        Set(ByVal value As String)
        End Set
    End Property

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

    ''' <summary>
    ''' Exposes FormJctObj, the junction object the form edits; TransferOptimizationData writes into
    ''' its JElbow member.
    ''' </summary>
    Public ReadOnly Property cFormJCTObj() As JunctionCommon Implements iCommonJunctionForm.cFormJCTObj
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
    ''' Callers asking for the specs tab receive TAB_Notes.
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
    ''' Returns a new RadioButton on every get, not one on the form, so a value set on one instance
    ''' is not seen by the next get and nothing shows on screen.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientNone() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    ''' <summary>
    ''' Like the transient options above, each special-condition getter hands back a fresh
    ''' unparented RadioButton per call.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New System.Windows.Forms.RadioButton()
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing rather than a throwaway control, so a caller that uses the result without
    ''' checking for Nothing gets a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As System.Windows.Forms.RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return CMB_BaseAreaType
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return TXT_UserBaseArea
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return CMB_UserBaseAreaUnits
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea() As System.Windows.Forms.TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_BaseArea
        Get
            Return TXT_BaseArea
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As System.Windows.Forms.Label Implements Junction_Mod.iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property

    ''' <summary>
    ''' A new unparented Button per get; clicks or property changes on it have no effect on this
    ''' form.
    ''' </summary>
    Public ReadOnly Property cBTN_Constants() As System.Windows.Forms.Button Implements Junction_Mod.iCommonJunctionForm.cBTN_Constants
        Get
            Return New System.Windows.Forms.Button()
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

    ''' <summary>
    ''' Optimization interface access to the loss multiplier grid, which ArrangeForm limits to one
    ''' row.
    ''' </summary>
    Public ReadOnly Property cGRD_LossMultiplier() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iSpecWinOptimization.cGRD_LossMultiplier
        Get
            Return GRD_LossMultiplier
        End Get
    End Property

    ''' <summary>
    ''' Settable, so optimization code can replace the form's multiplier diameter units combo
    ''' outright.
    ''' </summary>
    Public Property cCMB_MultiplierDiameterUnits() As UnitComboBox Implements Junction_Mod.iSpecWinOptimization.cCMB_MultiplierDiameterUnits
        Get
            Return CMB_MultiplierDiameterUnits
        End Get
        Set(ByVal value As UnitComboBox)
            CMB_MultiplierDiameterUnits = value
        End Set
    End Property

    Public Property cLBL_OptionalColor() As System.Windows.Forms.Label Implements Junction_Mod.iSpecWinOptimization.cLBL_OptionalColor
        Get
            Return LBL_OptionalColor
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            LBL_OptionalColor = value
        End Set
    End Property

    ''' <summary>
    ''' Private, so only reachable through iSpecWinOptimization; its setter replaces
    ''' LBL_ConnectedPipe_Upstream, so the read-only iCommonJunctionForm property above then returns
    ''' the new label too.
    ''' </summary>
    Private Property iSpecWinOptimization_cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements Junction_Mod.iSpecWinOptimization.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            LBL_ConnectedPipe_Upstream = value
        End Set
    End Property

    ''' <summary>
    ''' Adapts the shared junction layout to a bend: hides unused controls, closes the gaps they
    ''' leave, and picks which tabs show from sizing availability, cost mode and complexity level.
    ''' </summary>
    Private Sub ArrangeForm()
        With Me.GRD_LossMultiplier
            ' Caps the loss multiplier grid at one row.
            CommonControls.SetGridMaxRows(GRD_LossMultiplier, 1)
        End With

        SetFormStyles(Me, FormStyleEnum.enumAFTFormStyleSpecial)

        ' Defaults to the smooth bend type and default icon size before any junction data is
        ' loaded.
        Me.OPT_Type_Smooth.Checked = True
        Me.CHK_DefaultIconSize.Checked = True

        'no elevation for bends and tees.
        LBL_ElevationIn.Visible = False
        LBL_ElevationOut.Visible = False
        Me.TXT_ElevationOut.Visible = False
        Me.CHK_ElevationSame.Visible = False

        ' With the outlet elevation controls hidden, the single elevation box and its units are
        ' shifted left and the frame shortened to close the gap.
        TXT_Elevation.Left = 18
        CMB_ElevationUnits.Left = 85

        'Adjust frames.
        Me.FRM_Elevation.Height = 51

        Me.OPT_Type_3K.Visible = False
        CMB_3K.Visible = False
        BTN_3KInfo.Visible = False

        Me.LBL_EquivLengthModified_Units.Visible = False
        Me.LBL_EquivLength_Note.Visible = False

        Me.OPT_Type_EquivLength.Visible = False
        Me.CMB_EquivalentLength.Visible = False
        Me.BTN_EquivalentLengthInfo.Visible = False

        ' FRM_Type shrinks once the 3K and equivalent length options are gone; FRM_Angle then sits
        ' 5 below it, e.g. a FRM_Type top of 10 gives 10 + 115 + 5 = 130.
        Me.FRM_Type.Width = 245
        Me.FRM_Type.Height = 115
        Me.FRM_Angle.Top = FRM_Type.Top + FRM_Type.Height + 5

        ' The ampersand makes d the frame's access key.
        Me.FRM_RestrictedArea.Text = "C&dA (for Sonic Choking - optional)"

        ' Initial pressure head versus pressure choice is not offered for a bend.
        Me.OPT_InitialPressure_Head.Visible = False
        Me.OPT_InitialPressure_Pressure.Visible = False

        'If the optimization dll is not available, then remove the Sizing tab.
        If IsAutomatedSizingUsedAny() = False Then
            'The automated sizing extension dll is not available - remove the Sizing tab.

            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                'full cost 
                'Rename and try to use the Sizing tab for cost reports.
                Me.TAB_Sizing.Text = "Cost"

                'adust so optimization parameters are not displayed.
                Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                ' In full-cost mode without sizing, the tab is reused for cost reporting, so the
                ' two remaining options are relabelled around the report.
                Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"

                ' The include-sizing option is hidden and the frame shortened by 20 to drop its
                ' row.
                Me.OPT_IncludeCost_All.Visible = False
                Me.FRM_Sizing.Height = Me.FRM_Sizing.Height - 20

                Me.FRM_Sizing.Text = "Cost Report"

            Else
                'no cost or thin calculations done.
                'remove the sizing tab
                Me.TAB_Sizing.TabVisible = False
            End If

            'Hide all the Constraint information
            Me.LST_Constraints.Visible = False
            ' Constraint controls are hidden in both cost branches, since constraints only serve
            ' automated sizing.
            Me.LBL_Constraints.Visible = False
            Me.BTN_SizingSummary.Visible = False
            Me.BTN_Constraints.Visible = False

            Me.BTN_SelectConstraint_All.Visible = False
            Me.BTN_SelectConstraint_None.Visible = False
            Me.BTN_SelectConstraint_Invert.Visible = False

            'Move the Cost DB info up.
            Me.LBL_CostDBDesc.Top = Me.LBL_CostDBDesc.Top + 8
            Me.LST_CostsInfo.Top = Me.LST_CostsInfo.Top + 8
            Me.LST_CostsInfo.Height = 212
            ' Button goes 6 below the enlarged cost list, e.g. a list top of 40 gives 40 + 212 + 6
            ' = 258.
            Me.BTN_SetJctCost.Top = Me.LST_CostsInfo.Top + Me.LST_CostsInfo.Height + 6

            ' The curve tab is hidden only on this no-sizing path.
            Me.TAB_Curve.Visible = False

        Else
            ' Tracing all branches, the Sizing tab stays visible only when automated sizing is not
            ' used, cost mode is full cost and ComplexityLevel is below 100.
            Me.TAB_Sizing.TabVisible = False
        End If

        Dim i As Integer
        ' Sets a tab stop at 50 in the cost list so its columns line up; the return value is kept
        ' in i.
        i = CommonControls.SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer() {50})

        ' Opens on the first tab whatever was hidden above.
        Me.TAB_Specs.SelectedIndex = 0

        ' True when ComplexityLevel is 100 or more; these steps run after the sizing branch, so
        ' they override it.
        If Not (GlobalDeclarations.ComplexityLevel < 100) Then
            'The design alert check boxes are NOT displayed in these modes.
            Me.TAB_DesignAlerts.TabVisible = False

            'Sizing calculations are turned off completely for these modes.
            Me.TAB_Sizing.TabVisible = False

            'Fluid Temperatures are hidden.
            LBL_InitialTemperature.Visible = False
            ' Temperature controls are hidden here, and the pressure controls below move down 5
            ' with the frame set to FRM_Display's height.
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False

            'move init pressure down.
            TXT_InitialPressure.Top = TXT_InitialPressure.Top + 5
            CMB_InitialPressureUnits.Top = CMB_InitialPressureUnits.Top + 5
            FRM_InitialPressure.Height = FRM_Display.Height

            'the design details frame is not needed for these modes.
            FRM_Design.Visible = False
            'move the icon frame up (design details frame is hidden)
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
        End If
    End Sub

    ''' <summary>
    ''' Backed by mvarFormUsage; the setter only ever hides TAB_Status, so switching back from
    ''' global edit to another usage does not show it again.
    ''' </summary>
    Public Property FormUsage() As GlobalDeclarations.specwinUsageEnum
        Get
            Return mvarFormUsage
        End Get
        Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
            mvarFormUsage = Value
            If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
                ' In global mode - must hide status tab
                ' because it contains junction summary data.
                Me.TAB_Status.TabVisible = False
            End If
        End Set
    End Property


    ''=========================================
    'Note: This method is called from The Spec Win Form.
    'It transfers the Selected Junction optimization data to the FormJctObj.

    'Transfer special data for Optimization.
    Private Sub TransferOptimizationData()

        'Only Trap for this code in the EXE mode.
        Dim JctBentLocal As Bend

        ' Errors are suppressed only in EXE mode; otherwise a failure in the transfer below, such
        ' as JElbow being Nothing, raises normally.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' OptimizeFlag is set through this local, so the result depends on what JElbow holds on
        ' the form's junction object.
        JctBentLocal = Me.FormJctObj.JElbow

        ' First checked option wins; if none of the three is checked, OptimizeFlag is left
        ' unchanged.
        If (Me.OPT_IncludeCost_DoNotInclude.Checked = True) Then
            JctBentLocal.OptimizeFlag = optimizeflagEnum.JctDoNotIncludeCost

        ElseIf (Me.OPT_IncludeCost_CostReportOnly.Checked = True) Then
            JctBentLocal.OptimizeFlag = optimizeflagEnum.JctJustReportCost

        ElseIf (Me.OPT_IncludeCost_All.Checked = True) Then
            JctBentLocal.OptimizeFlag = optimizeflagEnum.JctIncludeSizingAndCost
        End If

        ' Clears only the local reference.
        JctBentLocal = Nothing

    End Sub

    ''' <summary>
    ''' Switches to view-only: OK is hidden, Cancel becomes Close, and jump, same-as and custom-list
    ''' choices are disabled so no other junction data can be pulled in.
    ''' </summary>
    Private Sub SetupReadOnly()
        Me.BTN_OK.Visible = False
        Me.BTN_Cancel.Text = "Close"

        Me.BTN_Jump.Enabled = False
        Me.CMB_SameAs.Enabled = False
        Me.LBL_SameAs.Enabled = False
        Me.CMB_CustomList.Enabled = False
        Me.LBL_CustomList.Enabled = False

        'code to show read only
        With Me.LBL_ReadOnly
            ' The read-only label is placed exactly where the hidden OK button was, so it takes
            ' that slot in the button row.
            .Left = Me.BTN_OK.Left
            .Top = Me.BTN_OK.Top
            .Visible = True
        End With

    End Sub
End Class
