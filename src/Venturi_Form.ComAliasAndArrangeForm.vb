' Exposes the venturi junction editor's controls and state to shared junction, curve-data and
' optimization code through three interfaces, mostly as pass-through properties, so that common
' routines can fill and read the form without knowing its concrete type. It also reshapes the
' shared junction layout for a venturi: one elevation, a subsonic loss model and cost or sizing
' controls that depend on the sizing and cost modes. Editing works on FormJctObj, a temporary
' junction built by SetFormObj, which the load, cost and optimization routines here read and
' write. Loading from a custom junction copies its data into FormJctObj, rebuilds TempRawDataObj
' from its first raw data set when there is one, and then calls Load_VenturiData. Cost editing
' copies FormJctObj into the JctObj(0) slot, lets the cost manager work on that slot, and copies
' the result back only when the manager returns OK.
Imports System.IO.File
Imports DevExpress.XtraEditors
Imports SharedCode
Partial Friend Class Venturi_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

    ''' <summary>
    ''' These design-alert controls are declared with WithEvents in this part of the class, so
    ''' Handles clauses in any other part of Venturi_Form can bind to their events.
    ''' </summary>
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    Public WithEvents BTN_PerryHelp As System.Windows.Forms.Button

    ''' <summary>
    ''' The working junction the form edits. SetFormObj creates it and flags it as temporary, and it
    ''' must exist before any routine here that dereferences it runs. cFormJctObj hands this same
    ''' instance to both the curve-data and the common-junction interfaces.
    ''' </summary>
    Private FormJctObj As JunctionCommon

    ''' <summary>
    ''' Raw curve data held for the curve interface. Shared code reads and replaces it through
    ''' cTempRawDataObj, and LoadDataFromCustomObj replaces it only when the custom junction has a
    ''' first raw data set.
    ''' </summary>
    Private TempRawDataObj As RawDataSet

    Private Property IsLoadingUnits As Boolean

    '---------------------------------------------------------------
    '       Interface members
    '---------------------------------------------------------------
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        ' Lets shared code prepare the form through the interface before it is shown, by
        ' delegating to the form's own SetupFormBeforeLoad.
        Call SetupFormBeforeLoad()
    End Sub

    ''' <summary>
    ''' This property and the c-prefixed members after it forward to the form's own fields and
    ''' controls, so shared code gets or sets the same objects the form uses.
    ''' </summary>
    Public Property cJumpToPipeIndex() As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToPipeIndex = Value
        End Set
    End Property

    Public Property cJumpToJctIndex() As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal Value As Integer)
            JumpToJctIndex = Value
        End Set
    End Property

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
        Set(ByVal Value As Integer)
            CurrentJctIndex = Value
        End Set
    End Property

    Public Property cFormUsage() As specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            FormUsage = Value
        End Set
    End Property

    Public Property cRawDataFileName() As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return RawDataFileName
        End Get
        Set(ByVal Value As String)
            RawDataFileName = Value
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

    ''' <summary>
    ''' Returns the notes tab page as the interface's specs tab, so shared code that works on
    ''' cTab_Specs acts on TAB_Notes.
    ''' </summary>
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

    ''' <summary>
    ''' Each read builds a new RadioButton that is not on the form, so a value written through it is
    ''' not kept and every read returns an unchecked button. The transient and first three
    ''' special-condition members all work this way.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientNone() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing rather than a placeholder button, so callers must check the result before
    ''' using it.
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

    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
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

    Public Property cTempRawDataObj() As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
        Get
            Return TempRawDataObj
        End Get
        Set(ByVal Value As RawDataSet)
            TempRawDataObj = Value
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
    ''' One property implements members of two interfaces, so curve code and common junction code
    ''' both get the same FormJctObj.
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

    ''' <summary>
    ''' Assigning this property only changes which control the form field refers to. It does not add
    ''' the new control to the form's Controls collection.
    ''' </summary>
    Public Property cCMB_MultiplierDiameterUnits() As UnitComboBox Implements iSpecWinOptimization.cCMB_MultiplierDiameterUnits
        Get
            Return CMB_MultiplierDiameterUnits
        End Get
        Set(ByVal Value As UnitComboBox)
            CMB_MultiplierDiameterUnits = Value
        End Set
    End Property

    Public Property cLBL_OptionalColor() As System.Windows.Forms.Label Implements iSpecWinOptimization.cLBL_OptionalColor
        Get
            Return LBL_OptionalColor
        End Get
        Set(ByVal Value As System.Windows.Forms.Label)
            LBL_OptionalColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Private implementation, so the optimization interface's upstream label member and
    ''' cLBL_ConnectedPipe_Upstream share the same label without adding a second public name to the
    ''' class.
    ''' </summary>
    Private Property iSpecWinOptimization_cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iSpecWinOptimization.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(ByVal Value As System.Windows.Forms.Label)
            LBL_ConnectedPipe_Upstream = Value
        End Set
    End Property

    Private Sub FrmClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Any exception from DisposeControls is caught and discarded, so closing goes ahead even
        ' if disposing a control fails.
        Try
            Call DisposeControls(Me)


        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Adapts the shared junction layout for a venturi. It hides the unused elevation and pressure
    ''' controls, renames the loss frames, and chooses between cost-only, hidden or full sizing
    ''' controls depending on whether automated sizing is used anywhere.
    ''' </summary>
    Private Sub ArrangeForm()

        Dim MaxRows As Integer
        Dim UserBaseAreaAvailable As Boolean
        Dim DefaultBaseAreaAvailable As Boolean

        ' Limits the loss multiplier grid to a single row.
        Call SetGridMaxRows(GRD_LossMultiplier, 1)

        Call SetFormStyles(Me, 0)

        ' A venturi uses a single elevation. The outlet elevation and the "same" checkbox are
        ' hidden, the inlet box and its units move left, and the frame shrinks to a height of 51
        ' so only one row shows.
        Me.LBL_ElevationIn.Visible = False
        Me.LBL_ElevationOut.Visible = False
        Me.TXT_ElevationOut.Visible = False
        Me.CHK_ElevationSame.Visible = False
        Me.TXT_Elevation.Left = 18
        Me.CMB_ElevationUnits.Left = 85
        Me.FRM_Elevation.Height = 51

        ' In WinForms captions an ampersand marks the access key: "Cd&A" underlines A and "C&d"
        ' underlines d.
        Me.FRM_LossModel.Text = "Subsonic Loss Model"
        Me.FRM_RestrictedArea.Text = "Cd&A (for Sonic Choking - Optional)"
        Me.OPT_Loss_Cd.Text = "C&d (Perry's)"

        Me.OPT_InitialPressure_Head.Visible = False
        Me.OPT_InitialPressure_Pressure.Visible = False

        ' With no automated sizing anywhere, the sizing tab becomes a cost-only tab in full-cost
        ' mode and is hidden otherwise. The constraint controls and the loss multiplier tab are
        ' then hidden as well. When automated sizing is used, this code hides the sizing tab
        ' instead.
        If (IsAutomatedSizingUsedAny() = False) Then

            If (FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost) Then
                Me.TAB_Sizing.Text = "Cost"
                Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                Me.OPT_IncludeCost_All.Visible = False
                ' The frame shrinks by 20 to take up the space left by the hidden
                ' OPT_IncludeCost_All.
                Me.FRM_Sizing.Height = Me.FRM_Sizing.Height - 20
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
            ' The cost description and list move down 8, the list is given a height of 212, and
            ' the button sits 6 below the list's bottom edge. For example, a list top of 40 puts
            ' the button at 40 + 212 + 6 = 258.
            Me.LBL_CostDBDesc.Top = Me.LBL_CostDBDesc.Top + 8
            Me.LST_CostsInfo.Top = Me.LST_CostsInfo.Top + 8
            Me.LST_CostsInfo.Height = 212
            Me.BTN_SetJctCost.Top = Me.LST_CostsInfo.Top + Me.LST_CostsInfo.Height + 6

            Me.TAB_Curve_LossMultipliers.TabVisible = False

        Else
            Me.TAB_Sizing.TabVisible = False
        End If


        ' Sets one tab stop at 50 in the costs list so its columns line up, then opens the form on
        ' the loss model tab.
        MaxRows = SetTabStopsInRENVEVIAListBox(Me.LST_CostsInfo, New Integer() {50})
        TAB_Specs.SelectedTab = TAB_LossModel
    End Sub


    ''' <summary>
    ''' Setting global-edit usage hides the status tab. Setting another value later does not show
    ''' the tab again.
    ''' </summary>
    Public Property FormUsage() As specwinUsageEnum
        Get
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)

            mvarFormUsage = Value

            If (mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit) Then
                TAB_Status.TabVisible = False

            End If

        End Set
    End Property

    ''' <summary>
    ''' Replaces any previous working junction with a new temporary one of the type code 13 passed
    ''' to InitializeJctType.
    ''' </summary>
    Private Sub SetFormObj()

        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        FormJctObj.ThisIsATempObj = True

        Call FormJctObj.InitializeJctType(13)

    End Sub

    ''' <summary>
    ''' Maps the three cost radio buttons to the venturi's OptimizeFlag, with the first checked one
    ''' winning. If none is checked, the flag is left unchanged. In EXE_Mode, On Error Resume Next
    ''' covers the rest of the routine, so a failing statement is skipped instead of raising an
    ''' error.
    ''' </summary>
    Private Sub TransferOptimizationData()

        Dim V As Venturi
        If (EXE_Mode) Then
            On Error Resume Next
        End If

        ' The flag is written to V, the venturi data taken from FormJctObj.JVenturi.
        V = FormJctObj.JVenturi

        If (OPT_IncludeCost_DoNotInclude.Checked = True) Then
            V.OptimizeFlag = OptimizationEnum.OptimizeNone
        ElseIf (OPT_IncludeCost_CostReportOnly.Checked = True) Then
            V.OptimizeFlag = OptimizationEnum.OptimizeCost
        ElseIf (OPT_IncludeCost_All.Checked = True) Then
            V.OptimizeFlag = OptimizationEnum.OptimizeAll
        End If

        V = Nothing
    End Sub

    ''' <summary>
    '''    this subroutine sets the form so that it can be used as
    '''    a readonly summary tool
    ''' </summary>
    Private Sub SetupReadOnly()

        ' The OK button is hidden and Cancel becomes Close. Navigation and the same-as and custom
        ' list selectors are disabled so the shown data cannot be switched or replaced.
        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False

        ' The read-only label is moved to exactly where the hidden OK button was.
        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With

    End Sub

    '---------------------------------------------------------------
    '       Data access routines
    '---------------------------------------------------------------
    ''' <summary>
    '''    this function loads internal data from the CustomJctObj object
    '''    into the data structures accessible from the
    '''    graphical interface.
    ''' </summary>
    ''' <param name="CustomIndex"></param>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)

        Dim DataArray As String
        Dim DataNumRows As Integer

        If (EXE_Mode) Then
            On Error Resume Next
        End If
        ' LoadFlag stays raised for the whole load. In EXE_Mode, Resume Next still lets the final
        ' reset run after an error. Outside EXE_Mode, an error leaves LoadFlag set to True.
        LoadFlag = True

        ' The custom object's data is set up before it is read and released by UnloadCustomData
        ' once both the internal data and the raw data have been taken from it.
        Call CustomJctObj(CustomIndex).SetUpCustomData(0, "")

        'set the internal data to the custom object
        Call FormJctObj.SetInternalToCustomJct(CustomJctObj(CustomIndex))
        ' The custom name is copied separately, after the internal data has been transferred.
        FormJctObj.CustomName = CustomJctObj(CustomIndex).CustomName

        ' Runs after the custom data is copied, so the form's current cost radio selection
        ' overwrites whatever flag came from the custom junction.
        Call TransferOptimizationData()

        'load raw data if it is available
        If (CustomJctObj(CustomIndex).IsThereRawData(1) = True) Then
            TempRawDataObj = Nothing
            TempRawDataObj = New RawDataSet
            FormJctObj.RawDataFileName = "None"

            DataArray = CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(True)
            DataNumRows = 1

            Call TempRawDataObj.ParseDataSetData(DataArray, DataNumRows, True)
            TempRawDataObj.RefKey = "None"


        End If

        CustomJctObj(CustomIndex).UnloadCustomData()

        ' Runs after FormJctObj and TempRawDataObj have been updated and the custom data has been
        ' released.
        Load_VenturiData()

        LoadFlag = False

        ' When HighlightOn is -1, ToggleHighlightTwice runs, and only after LoadFlag has been
        ' cleared.
        If (HighlightOn = -1) Then
            ToggleHighlightTwice()
        End If

    End Sub

    Private Sub BTN_SizingSummary_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_SizingSummary.Click
        Dim noname As CostSummary_Form
        noname = New CostSummary_Form()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        noname.ShowDialog(Me)
        noname.Dispose()
    End Sub
    Private Sub BTN_SetJctCost_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_SetJctCost.Click

        Dim Response As DialogResult
        Dim costf As CostApplicationMgr_Form
        ' JctObj(0) acts as a scratch slot for the cost manager. When an existing junction is
        ' being edited, the slot is rebuilt as a copy of FormJctObj with the same junction type,
        ' using copy option 9. When CurrentJctIndex is 0 or less, the slot is used as it already
        ' is.
        If (CurrentJctIndex > 0) Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            Call JctObj(0).InitializeJctType(FormJctObj.JctType)

            Call JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        costf = New CostApplicationMgr_Form
        Call costf.SetupForm(objtypesEnum.objtypeJct, 0)
        Response = costf.ShowDialog(Me)
        ' Only an OK result copies the edited costs back with the same option and refreshes the
        ' cost list. Any other result leaves FormJctObj unchanged.
        If (Response = System.Windows.Forms.DialogResult.OK) Then
            Call FormJctObj.CopyMeFrom(JctObj(0), 9)
            Call FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If

        costf.Dispose()
    End Sub

    Private Sub CHK_ElevationSame_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CHK_ElevationSame.CheckStateChanged

        ' Checked disables and clears the outlet elevation. Unchecked re-enables it and seeds it
        ' with the inlet value. An indeterminate state matches neither case and only reaches the
        ' validation call.
        Select Case CHK_ElevationSame.CheckState

            Case System.Windows.Forms.CheckState.Checked
                TXT_ElevationOut.Enabled = False
                TXT_ElevationOut.Cursor = Cursor
                TXT_ElevationOut.BackColor = BackColor
                TXT_ElevationOut.Text = ""
            Case System.Windows.Forms.CheckState.Unchecked
                TXT_ElevationOut.Enabled = True
                TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
                TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                TXT_ElevationOut.Text = TXT_Elevation.Text
                ' Focus is moved only to a box that is both enabled and visible. ArrangeForm hides
                ' this box, so on this form focus is not moved.
                If (TXT_ElevationOut.Enabled = True) And (TXT_ElevationOut.Visible = True) Then
                    TXT_ElevationOut.Focus()
                End If

        End Select

        ' Validation runs after every state change, whichever branch was taken.
        Call ValidateControlInputs()

    End Sub
End Class
