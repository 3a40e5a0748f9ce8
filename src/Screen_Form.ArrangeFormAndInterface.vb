' Adjusts this junction's edit form for the current program settings and wires its controls to the
' shared junction-form interfaces. ArrangeForm hides or restacks controls depending on automated
' sizing, cost mode and complexity level. Many interface properties simply return the form's own
' controls or fields, so shared routines read and change this form through them.
' LoadDataFromCustomObj loads a custom junction into the temporary FormJctObj and then into the
' screen. The event handlers keep the cost list, the outlet elevation box and the validation state
' in step with user actions.
Option Explicit On
Option Strict On
Imports System.Windows.Forms.DataVisualization.Charting

Imports DevExpress.XtraCharts
Partial Friend Class Screen_Form
    Inherits System.Windows.Forms.Form

    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

    ''' <summary>
    ''' TXT_Notes is private but still reaches shared junction code through the cTXT_Notes interface
    ''' property further down.
    ''' </summary>
    Private WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox

    ''' <summary>
    ''' Any exception raised while disposing child controls is caught and discarded, so the close
    ''' goes ahead even if one control fails to dispose.
    ''' </summary>
    Private Sub FrmClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            DisposeControls(Me)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Layout runs in a fixed order: elevation, then sizing and cost, then complexity, then tab
    ''' selection. The complexity block reads frame heights after the earlier steps have changed
    ''' them.
    ''' </summary>
    Private Sub ArrangeForm()

        Dim TabCount As Integer
        SetGridMaxRows(GRD_LossMultiplier, 1)
        SetFormStyles(Me, 0)

        ' The outlet elevation controls and the "same" checkbox are hidden, so only one elevation
        ' is entered. The inlet box and its units combo then move left to 18 and 85, and the frame
        ' shrinks to 51 pixels to close the gap.
        LBL_ElevationIn.Visible = False
        LBL_ElevationOut.Visible = False
        TXT_ElevationOut.Visible = False
        CHK_ElevationSame.Visible = False

        TXT_Elevation.Left = 18
        CMB_ElevationUnits.Left = 85
        FRM_Elevation.Height = 51

        FRM_LossModel.Text = "Subsonic Loss Model"
        FRM_RestrictedArea.Text = "C&dA (for Sonic Choking - optional)"

        OPT_InitialPressure_Head.Visible = False
        OPT_InitialPressure_Pressure.Visible = False

        ' Without automated sizing, the Sizing tab is either relabelled as a two-choice Cost tab
        ' (full cost mode) or hidden. In both cases the constraint controls and the loss
        ' multiplier tab are hidden.
        If IsAutomatedSizingUsedAny = False Then
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                TAB_Sizing.Text = "Cost"
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                ' Only the two remaining cost options stay visible, so the Optimize frame loses 20
                ' pixels of height.
                OPT_IncludeCost_All.Visible = False
                FRM_Optimize.Height = FRM_Optimize.Height - 20
                FRM_Optimize.Text = "Cost Report"
            Else
                TAB_Sizing.TabVisible = False
            End If

            LST_Constraints.Visible = False
            LBL_Constraints.Visible = False
            BTN_SizingSummary.Visible = False
            BTN_Constraints.Visible = False
            BTN_SelectConstraint_All.Visible = False
            BTN_SelectConstraint_None.Visible = False
            BTN_SelectConstraint_Invert.Visible = False

            ' The cost description and list each move down 8 pixels, and the list gets a fixed
            ' height of 212. The button then sits 6 pixels below the list's new bottom. Example: a
            ' list top of 40 becomes 48, which puts the button at 48 + 212 + 6 = 266.
            LBL_CostDBDesc.Top = LBL_CostDBDesc.Top + 8
            LST_CostsInfo.Top = LST_CostsInfo.Top + 8
            LST_CostsInfo.Height = 212
            BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 6

            TAB_Curve_LossMultipliers.TabVisible = False
        Else
            TAB_Sizing.TabVisible = False
        End If

        ' A single tab stop at 50 splits each cost line into two columns.
        TabCount = SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer() {50})

        ' At complexity level 100 or more, the design alert and sizing tabs and the initial
        ' temperature inputs are hidden, whatever the earlier branches did. The lower frames are
        ' then restacked with 7-pixel gaps.
        If ComplexityLevel >= 100 Then
            TAB_DesignAlerts.TabVisible = False
            TAB_Sizing.TabVisible = False

            LBL_InitialTemperature.Visible = False
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False

            TXT_InitialPressure.Top = TXT_InitialPressure.Top + 5
            CMB_InitialPressureUnits.Top = CMB_InitialPressureUnits.Top + 5
            ' The initial pressure frame takes the display frame's height. The Design frame, and
            ' then the Icon frame, are placed below it from that new bottom edge.
            FRM_InitialPressure.Height = FRM_Display.Height

            FRM_Design.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7

            FRM_Icon.Top = FRM_Design.Top + FRM_Design.Height + 7
        End If

        ' Selecting index 0 makes the first tab show when the form opens, whatever the tab
        ' visibility changes above left selected.
        TAB_Specs.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The interface entry point simply forwards to SetupFormBeforeLoad, so shared junction code
    ''' can prepare this form without knowing its type.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        Call SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' The interface properties from here on are plain pass-throughs to this form's fields and
    ''' controls. A value set through them goes straight into the form's own state.
    ''' </summary>
    Public Property cJumpToPipeIndex As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(Value As Integer)
            JumpToPipeIndex = Value
        End Set
    End Property

    Public Property cJumpToJctIndex As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(Value As Integer)
            JumpToJctIndex = Value
        End Set
    End Property

    Public ReadOnly Property cCMB_CustomList As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
        Get
            Return CMB_CustomList
        End Get
    End Property

    Public ReadOnly Property cCMB_Name As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property

    Public Property cCurrentJctIndex As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(Value As Integer)
            CurrentJctIndex = Value
        End Set
    End Property

    Public Property cFormUsage As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(Value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = Value
        End Set
    End Property

    Public Property cRawDataFileName As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return RawDataFileName
        End Get
        Set(Value As String)
            RawDataFileName = Value
        End Set
    End Property

    Public ReadOnly Property cTXT_JctNumber As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_DefaultIconSize As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayName As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayNumber As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_ElevationSame As System.Windows.Forms.CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return CHK_ElevationSame
        End Get
    End Property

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

    Public ReadOnly Property cFRM_Icon As System.Windows.Forms.GroupBox Implements iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property

    Public ReadOnly Property cIMG_Icon As System.Windows.Forms.PictureBox Implements iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property

    Public ReadOnly Property cLBL_IconSize As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property

    Public ReadOnly Property cLBL_InitialTemperature As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property

    ''' <summary>
    ''' cTab_Specs returns the TAB_Notes control as it stands in the code.
    ''' </summary>
    Public ReadOnly Property cTab_Specs As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property

    Public ReadOnly Property cTXT_DesignFactorJct As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return TXT_DesignFactorJct
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property

    Public ReadOnly Property cTXT_ElevationOut As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return TXT_ElevationOut
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressureHead As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressurePressure As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property

    ''' <summary>
    ''' Each read of this property, and of the five that follow it, builds a new radio button that
    ''' is not attached to the form. Settings made on one read are not seen on the next read, and
    ''' none of them show on screen.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientNone As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_None As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt1 As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2 As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    ''' <summary>
    ''' Unlike the properties just above, this one returns Nothing, so callers must check for
    ''' Nothing before using it.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3 As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return CMB_BaseAreaType
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return TXT_UserBaseArea
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return CMB_UserBaseAreaUnits
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return TXT_BaseArea
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Upstream As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property

    Public ReadOnly Property cBTN_Constants As System.Windows.Forms.Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return BTN_Constants
        End Get
    End Property

    Public ReadOnly Property cTXT_Loss As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return TXT_Loss
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return LBL_Loss
        End Get
    End Property

    Public ReadOnly Property cGRA_Curve As RENVEVIAGraph Implements iSpecWinCurveData.cGRA_Curve
        Get
            Return GRA_Curve
        End Get
    End Property

    Public Property cTempRawDataObj As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
        Get
            Return TempRawDataObj
        End Get
        Set(Value As RawDataSet)
            TempRawDataObj = Value
        End Set
    End Property

    Public ReadOnly Property cFRM_LossModel As System.Windows.Forms.GroupBox Implements iSpecWinCurveData.cFRM_LossModel
        Get
            Return FRM_LossModel
        End Get
    End Property

    Public ReadOnly Property cIMG_Equation As System.Windows.Forms.PictureBox Implements iSpecWinCurveData.cIMG_Equation
        Get
            Return IMG_Equation
        End Get
    End Property

    Public ReadOnly Property cTXT_MaxAxisValue As System.Windows.Forms.TextBox Implements iSpecWinCurveData.cTXT_MaxAxisValue
        Get
            Return TXT_MaxAxisValue
        End Get
    End Property

    Public ReadOnly Property cBTN_UpdateGraph As System.Windows.Forms.Button Implements iSpecWinCurveData.cBTN_UpdateGraph
        Get
            Return BTN_UpdateGraph
        End Get
    End Property

    ''' <summary>
    ''' One property serves both the curve-data interface and the common junction interface, so both
    ''' see the same FormJctObj instance.
    ''' </summary>
    Public ReadOnly Property cFormJctObj As JunctionCommon Implements iSpecWinCurveData.cFormJctObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

    Public ReadOnly Property cGRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinCurveData.cGRD_Constants
        Get
            Return GRD_Constants
        End Get
    End Property

    Public ReadOnly Property cGRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinOptimization.cGRD_LossMultiplier
        Get
            Return GRD_LossMultiplier
        End Get
    End Property

    Public Property cCMB_MultiplierDiameterUnits As UnitComboBox Implements iSpecWinOptimization.cCMB_MultiplierDiameterUnits
        Get
            Return CMB_MultiplierDiameterUnits
        End Get
        Set(Value As UnitComboBox)
            CMB_MultiplierDiameterUnits = Value
        End Set
    End Property

    Public Property cLBL_OptionalColor As System.Windows.Forms.Label Implements iSpecWinOptimization.cLBL_OptionalColor
        Get
            Return LBL_OptionalColor
        End Get
        Set(Value As System.Windows.Forms.Label)
            LBL_OptionalColor = Value
        End Set
    End Property

    ''' <summary>
    ''' This private implementation lets the optimization interface read and replace the same
    ''' upstream label that cLBL_ConnectedPipe_Upstream exposes.
    ''' </summary>
    Private Property iSpecWinOptimization_cLBL_ConnectedPipe_Upstream As System.Windows.Forms.Label Implements iSpecWinOptimization.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(Value As System.Windows.Forms.Label)
            LBL_ConnectedPipe_Upstream = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the usage and hides the Status tab for global edit. Setting any other
    ''' value later does not make the tab visible again.
    ''' </summary>
    Public Property FormUsage() As GlobalDeclarations.specwinUsageEnum
        Get
            Return mvarFormUsage
        End Get
        Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
            mvarFormUsage = Value
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then TAB_Status.TabVisible = False

        End Set
    End Property

    ''' <summary>
    ''' The old object is dropped and a new one is built. It is flagged as temporary and initialised
    ''' with junction type 14 before any data is loaded into it.
    ''' </summary>
    Private Sub SetFormObj()
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        FormJctObj.ThisIsATempObj = True
        FormJctObj.InitializeJctType(14)
    End Sub

    ''' <summary>
    ''' This maps the cost radio buttons to the screen's OptimizeFlag: DoNotInclude gives 0,
    ''' CostReportOnly gives 2, All gives 3. If none is checked, the existing flag stays as it is.
    ''' This routine never assigns the value 1.
    ''' </summary>
    Private Sub TransferOptimizationData()

        ' In EXE mode, errors inside this routine are skipped line by line instead of being
        ' raised.
        If EXE_Mode = True Then On Error Resume Next

        With FormJctObj.JScreen

            If OPT_IncludeCost_DoNotInclude.Checked = True Then
                .OptimizeFlag = 0
            ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
                .OptimizeFlag = 2
            ElseIf OPT_IncludeCost_All.Checked = True Then
                .OptimizeFlag = 3
            End If

        End With

    End Sub

    ''' <summary>
    ''' In read-only mode OK is hidden and Cancel becomes Close. The read-only label takes OK's
    ''' exact position, so it shows where OK used to be.
    ''' </summary>
    Private Sub SetupReadOnly()
        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False
        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Load order matters here. The custom object's data is set up, copied into FormJctObj and then
    ''' unloaded, and only after that is the screen filled from FormJctObj. LoadFlag stays True from
    ''' the start of the load until Load_ScreenData has returned.
    ''' </summary>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)

        If EXE_Mode = True Then On Error Resume Next

        Dim dataBuffer As String
        Dim DataSetIndex As Integer

        LoadFlag = True

        ' SetUpCustomData must run before the custom object is read, and UnloadCustomData below
        ' releases it once the copy is done.
        ComponentData.CustomJctObj(CustomIndex).SetUpCustomData(0, "")

        FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
        FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName

        ' This runs after the custom data has been copied in, so the cost option currently checked
        ' on the form overwrites the OptimizeFlag that came from the custom junction.
        TransferOptimizationData()

        'DB Curve

        If ComponentData.CustomJctObj(CustomIndex).IsThereRawData(1) = True Then

            TempRawDataObj = Nothing
            TempRawDataObj = New RawDataSet
            FormJctObj.RawDataFileName = "None"
            dataBuffer = ComponentData.CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(True)
            DataSetIndex = 1

            TempRawDataObj.ParseDataSetData(dataBuffer, DataSetIndex, True)

            TempRawDataObj.RefKey = "None"

        End If

        ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()

        Load_ScreenData()

        LoadFlag = False

        ' When HighlightOn is -1, the highlight is toggled twice after loading.
        If HighlightOn = -1 Then ToggleHighlightTwice()

    End Sub

    Private Sub BTN_SizingSummary_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_SizingSummary.Click

        ' The cost summary is shown modally, then disposed explicitly, because ShowDialog does not
        ' dispose the form when it closes.
        Dim NewCostSummary_Form As New CostSummary_Form

        NewCostSummary_Form.ShowDialog(Me)
        NewCostSummary_Form.Dispose()

    End Sub

    ''' <summary>
    ''' The cost manager works on slot 0 of JctObj. For an existing junction (CurrentJctIndex above
    ''' 0), slot 0 is first replaced with a copy of FormJctObj, using copy mode 9. If the user
    ''' presses OK, the result is copied back with the same mode and the cost list is refilled.
    ''' Otherwise FormJctObj is left untouched.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click

        Dim newCostAppMgr As CostApplicationMgr_Form, returnCode As DialogResult

        ' When CurrentJctIndex is 0 or less, slot 0 is not rebuilt here, so the manager edits
        ' whatever JctObj(0) already holds.
        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        newCostAppMgr = New CostApplicationMgr_Form
        newCostAppMgr.SetupForm(objtypesEnum.objtypeJct, 0)

        returnCode = newCostAppMgr.ShowDialog(Me)

        If returnCode = System.Windows.Forms.DialogResult.OK Then

            FormJctObj.CopyMeFrom(JctObj(0), 9)

            FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End If

        ' The manager form is disposed whatever the dialog result was.
        newCostAppMgr.Dispose()
    End Sub

    ''' <summary>
    ''' When checked, the outlet elevation is disabled, coloured like the form and cleared, so only
    ''' the inlet value applies. When unchecked, the box is re-enabled and seeded with the inlet
    ''' elevation as a starting value. The indeterminate state matches neither case and changes
    ''' nothing but validation.
    ''' </summary>
    Private Sub CHK_ElevationSame_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged

        Select Case CHK_ElevationSame.CheckState

            Case System.Windows.Forms.CheckState.Checked
                TXT_ElevationOut.Enabled = False
                TXT_ElevationOut.Cursor = Me.Cursor
                TXT_ElevationOut.BackColor = BackColor
                TXT_ElevationOut.Text = ""

            Case System.Windows.Forms.CheckState.Unchecked
                TXT_ElevationOut.Enabled = True
                TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
                TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                TXT_ElevationOut.Text = TXT_Elevation.Text
                With TXT_ElevationOut
                    ' Focus is moved only if the box is both enabled and visible. With the layout
                    ' above the box is hidden, so focus normally stays where it is.
                    If .Enabled And .Visible Then .Focus()
                End With
        End Select

        ' Validation runs after every check state change, including the indeterminate state, so
        ' the validation state follows the new elevation settings.
        ValidateControlInputs()
    End Sub

End Class
