' Handles the valve form's loss-model and loss-source choices, the base diameter used for loss
' data, the two-event transient tabs, constraint selection for optimization and the open-percent
' graph. Radio-button handlers set up the controls for the chosen option, then refresh the grid
' headers and highlighting through shared helpers. LoadFlag is shared state: while it is set,
' handlers skip writing defaults into FormJctObj and radio buttons, so stored data survives form
' loading. PreviousType records the last transient start type, so event frames are rebuilt only
' when the layout really changes. Option Compare Text makes the string tests below, such as
' "None", "Cv" and "Kv", case-insensitive.
Option Compare Text
#Region "Imports"
Imports CodeBase.Common_Mod
Imports CodeBase.CommonControls
Imports CodeBase.CommonNumbers
Imports CodeBase.CommonStrings
Imports CodeBase.CommonDate
Imports CodeBase.Valve_Mod
Imports EGIS.ShapeFileLib
Imports CodeBase.InputValidation_Mod
Imports CodeBase.Utility_Mod
Imports CodeBase.Workspace_Mod
Imports CodeBase.Junction_Mod
Imports CodeBase.FlexChartFunctions_Mod
Imports CodeBase.Units_Mod
#End Region
Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform, iSpecWinOptimization, iFillingDraining

    ''' <summary>
    ''' Returns the base diameter in feet, boxed as Object, for the base-area type picked in
    ''' CMB_BaseAreaType. The value comes from the connected pipe's diameter or from the user's area
    ''' or diameter entry. It returns -1 when no pipe is connected, when the pipe has no diameter
    ''' units, when the user entry is not positive or its units are unknown, and when any runtime
    ''' error occurs. A base-area value matching no Case leaves the Single at its default of 0.
    ''' </summary>
    Private Function GetBaseDiameter() As Object
        Dim BaseDiameter As Single
        Dim Area As Single
        Dim BaseAreaType As GlobalDeclarations.BaseAreaTypeEnum

        On Error GoTo ErrHandler
        ' The combo's selected value is cast to the enum, so the Select Case below depends on the
        ' list holding BaseAreaTypeEnum values.
        BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue
        Select Case BaseAreaType
            Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUpstream, GlobalDeclarations.BaseAreaTypeEnum.baseareaUpstreamReduced
                ' The label shows "None" when no pipe is attached on this side; otherwise its text
                ' is the pipe's number.
                If LBL_ConnectedPipe_Upstream.Text = "None" Then
                    BaseDiameter = -1
                Else
                    ' The label holds the pipe number (tag), not the array position, so it is
                    ' mapped to an index into PipeObj before use.
                    Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
                    ' A pipe whose IDUnits is "None" has no diameter yet, so its IDFeet value is
                    ' not used.
                    If PipeObj(PipeIndex).IDUnits = "None" Then
                        BaseDiameter = -1
                    Else
                        ' The plain upstream option takes the input diameter; the "Reduced" option
                        ' takes the reduced diameter of the same pipe.
                        If BaseAreaType = GlobalDeclarations.BaseAreaTypeEnum.baseareaUpstream Then
                            BaseDiameter = PipeObj(PipeIndex).IDFeet(GlobalDeclarations.diaChangeEnum.diaInput)
                        Else
                            BaseDiameter = PipeObj(PipeIndex).IDFeet(GlobalDeclarations.diaChangeEnum.diaInputReduced)
                        End If
                    End If
                End If
            ' Mirrors the upstream branch but reads the downstream pipe label.
            Case GlobalDeclarations.BaseAreaTypeEnum.baseareaDownstream, GlobalDeclarations.BaseAreaTypeEnum.baseareaDownstreamReduced
                If LBL_ConnectedPipe_Downstream.Text = "None" Then
                    BaseDiameter = -1
                Else
                    Dim PipeIndex As Integer = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))
                    If PipeObj(PipeIndex).IDUnits = "None" Then
                        BaseDiameter = -1
                    Else
                        If BaseAreaType = GlobalDeclarations.BaseAreaTypeEnum.baseareaDownstream Then
                            BaseDiameter = PipeObj(PipeIndex).IDFeet(GlobalDeclarations.diaChangeEnum.diaInput)
                        Else
                            BaseDiameter = PipeObj(PipeIndex).IDFeet(GlobalDeclarations.diaChangeEnum.diaInputReduced)
                        End If
                    End If
                End If
            Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUserArea
                ' VB's And does not short-circuit, so both the numeric test and the units test
                ' always run; CSingle is called with extra flags and its result is tested for > 0.
                If CSingle(TXT_UserBaseArea.Text, False, False) > 0 And UnitsExist(CMB_UserBaseAreaUnits.Text) Then
                    ' The area is converted to square feet, so the diameter below comes out in
                    ' feet.
                    Area = CSingle(TXT_UserBaseArea.Text, False, False) * Convert_To_Feet_Squared(CMB_UserBaseAreaUnits.Text)
                    ' The circle relation A = πd²/4 gives d = sqrt(4A/π). For example, an area of
                    ' 1 ft² gives sqrt(4/3.1415927) ≈ 1.128 ft.
                    BaseDiameter = Math.Sqrt(4 * Area / 3.1415927)
                Else
                    BaseDiameter = -1
                End If
            ' In this mode the same text box and units combo hold a diameter, so a linear
            ' conversion to feet is used instead of an area conversion.
            Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUserDiameter
                If CSingle(TXT_UserBaseArea.Text, False, False) > 0 And UnitsExist(CMB_UserBaseAreaUnits.Text) Then
                    BaseDiameter = CSingle(TXT_UserBaseArea.Text, False, False) * Convert_To_Feet(CMB_UserBaseAreaUnits.Text)
                Else
                    BaseDiameter = -1
                End If
        End Select

        GetBaseDiameter = BaseDiameter

        Exit Function
' Any runtime error in the lookups or conversions above ends here, and the caller gets the same -1
' as for missing data.
ErrHandler:
        GetBaseDiameter = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Index 0 selects the first transient's data for the graph; the second-transient button passes
    ''' 1.
    ''' </summary>
    Private Sub BTN_ShowGraph_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_FirstTransient.Click
        UpdateTransGraph(0)

    End Sub
    Private Sub BTN_ShowGraph_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_SecondTransient.Click
        UpdateTransGraph(1)
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when the combo has been cleared or has no selection, and no fields are
    ''' loaded then. The trailing 0 tells LoadFieldsforEvent that this is the first event.
    ''' </summary>
    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged
        With CMB_EventParameter_FirstEvent
            If .SelectedIndex >= 0 Then
                LoadFieldsforEvent(CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue, FRM_EventTab_FirstEvent, Me, 0)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same as the first-event handler, but it fills the second event's frame and passes index 1.
    ''' </summary>
    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged
        With CMB_EventParameter_SecondEvent
            If .SelectedIndex >= 0 Then
                LoadFieldsforEvent(CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue, FRM_EventTab_SecondEvent, Me, 1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only the frame behind the clicked transient tab is enabled, so inputs on the hidden tab
    ''' cannot be edited.
    ''' </summary>
    Private Sub TAB_TransientData_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_TransientData_FirstTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = True
        FRM_TransientTab_SecondTransient.Enabled = False
    End Sub

    Private Sub TAB_TransientData_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_TransientData_SecondTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = False
        FRM_TransientTab_SecondTransient.Enabled = True
    End Sub

    ''' <summary>
    ''' Only the event frame behind the clicked tab is enabled; the other one is disabled.
    ''' </summary>
    Private Sub TAB_Event_FirstEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event_FirstEvent.Click
        FRM_EventTab_FirstEvent.Enabled = True
        FRM_EventTab_SecondEvent.Enabled = False
    End Sub

    Private Sub TAB_Event_SecondEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event_SecondEvent.Click
        FRM_EventTab_FirstEvent.Enabled = False
        FRM_EventTab_SecondEvent.Enabled = True
    End Sub


    ''' <summary>
    ''' After every constraint is selected, the optimization state of the sizing tab is recomputed.
    ''' The checked cost option picks the argument pair: Do Not Include passes -1,0, Cost Report
    ''' Only passes 0,1 and All passes 1,2. If none of the three is checked, no recheck happens.
    ''' </summary>
    Private Sub BTN_SelectConstraint_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_All.Click

        ListSelect(-1, LST_Constraints, True)
        'Cycle through pipes and see if any are selected for optimization
        If OPT_IncludeCost_DoNotInclude.Checked Then                                 'Do not include 
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    ''' <summary>
    ''' Passes 1 to ListSelect, then reruns the same cost-option dispatch with the new selected
    ''' count.
    ''' </summary>
    Private Sub BTN_SelectConstraint_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click

        ListSelect(1, LST_Constraints, True)
        'Cycle through pipes and see if any are selected for optimization
        If OPT_IncludeCost_DoNotInclude.Checked Then                                 'Do not include 
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    ''' <summary>
    ''' Passes 0 to ListSelect, then reruns the same cost-option dispatch, so a count of zero
    ''' reaches CheckOptimizationOnTab.
    ''' </summary>
    Private Sub BTN_SelectConstraint_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_None.Click

        ListSelect(0, LST_Constraints, True)
        'Cycle through pipes and see if any are selected for optimization
        If OPT_IncludeCost_DoNotInclude.Checked Then                                 'Do not include 
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' Copies the open-percent grid into FormJctObj.JValve.OpenPctInfo and then graphs it. The
    ''' grid's column-2 header decides whether it is labelled Cv or Kv. A second flow-area series
    ''' and axis are added only when at least one row has a flow area.
    ''' </summary>
    Private Sub BTN_ShowCVOpenPctGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowCVOpenPctGraph.Click
        Dim FlowAreaPresent As Boolean = False
        Dim AxisLabel As String = Nothing
        ' Must run before the scan below so that OpenPctInfo reflects the values now in the grid.
        TransferOpenPctData()

        'Find out how many equations were generated
        With FormJctObj.JValve.OpenPctInfo
            ' Points are scanned from 1 to NumDataPoints. Any column-2 value above the threshold
            ' from GetSpecialOutputFlags counts as an entered flow area; one such point is enough
            ' to set the flag.
            For idx = 1 To .NumDataPoints
                If .YValue(idx, 2) > Common_Mod.GetSpecialOutputFlags(0, True) Then
                    FlowAreaPresent = True
                End If
            Next idx
        End With

        'Different graphs for different types of equations
        If GRD_PctOpen.TextMatrix(0, 2) = "Cv" Then
            ' With flow area present, the graph call passes 2, the flow-area axis label and the
            ' two series names. Otherwise it passes 0 with empty labels.
            If FlowAreaPresent Then
                AxisLabel = "Flow Area (" & CMB_FlowAreaUnits.Text & ")"
                CommonControls.DisplayQuickGraphData(Me, FormJctObj.JValve.OpenPctInfo, "Open Percent", "Cv", "Junction J" & ToSTR(FormJctObj.Number), 2, AxisLabel,
                                    "Cv", "Flow Area", 1.0#, -1, 100000, -1, -1, True)
            Else
                CommonControls.DisplayQuickGraphData(Me, FormJctObj.JValve.OpenPctInfo, "Open Percent", "Cv", "Junction J" & ToSTR(FormJctObj.Number), 0, "", "", "",
                                    1.0#, -1, 100000, -1, -1, True)
            End If
        ElseIf GRD_PctOpen.TextMatrix(0, 2) = "Kv" Then
            If FlowAreaPresent Then
                AxisLabel = "Flow Area (" & CMB_FlowAreaUnits.Text & ")"
                CommonControls.DisplayQuickGraphData(Me, FormJctObj.JValve.OpenPctInfo, "Open Percent", "Kv", "Junction J" & ToSTR(FormJctObj.Number), 2, AxisLabel,
                                    "Kv", "Flow Area", 1.0#, -1, 100000, -1, -1, True)
            Else
                CommonControls.DisplayQuickGraphData(Me, FormJctObj.JValve.OpenPctInfo, "Open Percent", "Kv", "Junction J" & ToSTR(FormJctObj.Number), 0, "", "", "",
                                    1.0#, -1, 100000, -1, -1, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a connected-pipe label jumps to that pipe. It sets JumpToPipeIndex and
    ''' reuses the Jump button's click handler, so both paths share one navigation routine. "None"
    ''' means there is no pipe to jump to.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on uncheck as well as check, so the early exit lets this work run only
    ''' for the button being selected. The alternate-loss list is cleared and disabled, and the
    ''' generic valve data is read before the type lists are filled from it.
    ''' </summary>
    Private Sub OPT_ValveSource_Handbook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ValveSource_Handbook.CheckedChanged
        If OPT_ValveSource_Handbook.Checked = False Then Exit Sub

        CMB_AltLoss.RENVEVIAList.Clear()
        CMB_AltLoss.Enabled = False

        GetGenericValveInfo()

        LoadValveTypes()        'Load the fields from the generic valve properties
        Load_GenericValves()
        ' The K-constant default is applied only outside loading, so a loss model restored from
        ' saved data is not replaced.
        If LoadFlag = False Then OPT_Loss_KConstant.Checked = True
        ArrangeFormForLossSource()
    End Sub

    ''' <summary>
    ''' Choosing user-supplied data defaults the model to constant Cv when not loading, and clears
    ''' the loss and xt entries left over from handbook values.
    ''' </summary>
    Private Sub OPT_ValveSource_User_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ValveSource_User.CheckedChanged
        If OPT_ValveSource_User.Checked = False Then Exit Sub
        If LoadFlag = False Then OPT_Loss_CvConstant.Checked = True

        TXT_Loss.Text = ""
        TXT_xt.Text = ""
        ToggleHighlightTwice()
        ArrangeFormForLossSource()

    End Sub

    ''' <summary>
    ''' Switches the back-pressure entry to head. IsLoadingUnits stays True while the units combo is
    ''' refilled with length units and is reset before validation. In EXE_Mode, errors are skipped
    ''' by On Error Resume Next; otherwise they are raised. The &amp; in the label marks "i" as the
    ''' access key.
    ''' </summary>
    Private Sub OPT_BackPressureType_Head_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_BackPressureType_Head.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_BackPressureType_Head.Checked = True Then
            IsLoadingUnits = True
            Load_Length_Units(CMB_BackPressureUnits)
            LBL_BackPressure.Text = "Ex&it Head (HGL):"
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of the head handler: it refills the units with pressure units and relabels the
    ''' entry as exit pressure before revalidating.
    ''' </summary>
    Private Sub OPT_BackPressureType_Pressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_BackPressureType_Pressure.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_BackPressureType_Pressure.Checked = True Then
            IsLoadingUnits = True
            Load_Pressure_Units(CMB_BackPressureUnits)
            LBL_BackPressure.Text = "Ex&it Pressure:"
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub
    ''' <summary>
    ''' Sets up the loss, xt, Constants and curve-tab controls for the given loss model. Specific
    ''' and metric Kv share one branch, and KVariable changes nothing in the Select. Every model
    ''' then rebuilds the open-percent and transient grid headers. The Constants button gets focus
    ''' and flashes only when it is visible, enabled and the form is not loading. Although the
    ''' parameter is ByRef, it is only read.
    ''' </summary>
    Private Sub SetLossModelFields(ByRef LocalLossModel As GlobalDeclarations.lossModelEnum)
        Select Case LocalLossModel
            Case GlobalDeclarations.lossModelEnum.lossModelSpecific, GlobalDeclarations.lossModelEnum.lossModelKv_metric 'metric
                BTN_Constants.Enabled = False
                ' Outside loading, these models force a polynomial curve-fit type on the junction
                ' object.
                If LoadFlag = False Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial

                ' With automated sizing, the curve tab is shown only for the loss-multiplier grid:
                ' graph and parameter pages are hidden and the grid gets Cv multiplier headers.
                ' Without sizing the layout is left alone.
                If IsAutomatedSizingUsedAny() Then
                    TAB_Curve.Visible = True
                    TAB_Curve.SelectedIndex = 0
                    TAB_Curve_Graph.TabVisible = False
                    TAB_Curve_ParametersAndConstants.TabVisible = False
                    GRD_LossMultiplier.ScrollBars = ScrollBars.Both
                    SpecWindowLoadMultiplierHeaders(Me, True, "Cv", True, True, True, 8)
                Else
                    'Don't need to destroy the columns for left and right are they are destroyed in the options form
                End If

                ' The xt source frame is enabled only when the absolute transient option is
                ' checked, and it is disabled for every other model below.
                If OPT_AbsoluteTransient_Absolute.Checked Then
                    FRM_XtSource.Enabled = True
                Else
                    FRM_XtSource.Enabled = False
                End If

            Case GlobalDeclarations.lossModelEnum.lossModelKConstant
                LBL_Loss.Visible = True
                TXT_Loss.Visible = True
                ' Both the K loss box and the xt box are enabled for input in this model.
                EnableTextBox(TXT_Loss, True, False, False)
                EnableTextBox(TXT_xt, True, False, False)
                BTN_Constants.Enabled = False
                If LoadFlag = False Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial

                If IsAutomatedSizingUsedAny() Then
                    TAB_Curve.Visible = True
                    TAB_Curve.SelectedIndex = 0
                    TAB_Curve_Graph.TabVisible = False
                    TAB_Curve_ParametersAndConstants.TabVisible = False
                    GRD_LossMultiplier.ScrollBars = ScrollBars.Both
                    ' The same multiplier-grid setup as the specific branch, but with "K" headers
                    ' and different trailing arguments.
                    SpecWindowLoadMultiplierHeaders(Me, True, "K", True, True, False, 0)
                Else
                End If
                FRM_XtSource.Enabled = False

            Case GlobalDeclarations.lossModelEnum.lossModelPolynomial
                ' A resistance curve has no single loss value, so the loss label and box are
                ' hidden and the Constants button is enabled instead.
                LBL_Loss.Visible = False
                TXT_Loss.Visible = False

                BTN_Constants.Enabled = True
                ' Outside loading, a stored fit type is kept if it lies in the range [Polynomial,
                ' Last). A value below Polynomial, or equal to or above Last, is reset to
                ' Polynomial.
                If LoadFlag = False Then If FormJctObj.SpecificJunctionType.CurveFitType < curvefittypeEnums.curvefittypePolynomial Or FormJctObj.SpecificJunctionType.CurveFitType >= curvefittypeEnums.curvefittypeLast Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial

                TAB_Curve.Visible = True
                TAB_Curve_Graph.TabVisible = True
                TAB_Curve_ParametersAndConstants.TabVisible = True

                ' With automated sizing the first curve page is selected; otherwise the graph page
                ' opens so the curve is visible right away.
                If IsAutomatedSizingUsedAny() Then
                    TAB_Curve.SelectedIndex = 0
                Else
                    TAB_Curve.SelectedTabPage = TAB_Curve_Graph
                End If
                ' Curve data is shown before the multiplier headers are reset to the non-sizing
                ' layout.
                DisplaySpecWinCurveData(Me, FormJctObj, 0)
                SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
                FRM_XtSource.Enabled = False

            Case GlobalDeclarations.lossModelEnum.lossModelKVariable
        End Select
        LoadPctOpenGridHeaders()
        LoadTransientGridHeaders()

        'Show user some response to selection of calculation method

        With BTN_Constants
            If .Visible = True And .Enabled = True And LoadFlag = False Then
                .Focus()
                ButtonFlash(True)
            End If
        End With
        ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Constant Cv sets LossType to 0 directly and lays out the form through
    ''' ArrangeFormForLossModel, without calling SetLossModelFields. The custom-value check runs
    ''' only outside loading.
    ''' </summary>
    Private Sub OPT_Loss_CvConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_CvConstant.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_Loss_CvConstant.Checked = False Then Exit Sub
        FormJctObj.JValve.LossType = 0

        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)
        ArrangeFormForLossModel()
        LoadPctOpenGridHeaders()
        LoadTransientGridHeaders()
        CheckTransientOnTab()
        ToggleHighlightTwice()

    End Sub

    Private Sub OPT_Loss_KConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_KConstant.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_Loss_KConstant.Checked = False Then Exit Sub

        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)

        ArrangeFormForLossModel()

        ' With handbook data and outside loading, the subtype handler is called with Nothing
        ' arguments so the handbook values are reloaded for the K model.
        If OPT_ValveSource_Handbook.Checked = True And LoadFlag = False Then
            CMB_ValveSubtype_SelectedIndexChanged(Nothing, Nothing)
        End If

        SetLossModelFields(lossModelEnum.lossModelKConstant)
        CheckTransientOnTab()
        ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Selects the resistance-curve model through SetLossModelFields with the polynomial enum. It
    ''' then clears the first data row of the first transient grid and resets its back color to
    ''' white.
    ''' </summary>
    Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_ResistanceCurve.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_Loss_ResistanceCurve.Checked = False Then Exit Sub

        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)
        ArrangeFormForLossModel()

        SetLossModelFields(lossModelEnum.lossModelPolynomial)
        CheckTransientOnTab()
        If OPT_Loss_ResistanceCurve.Checked = True Then
            With GRD_TransientData_FirstTransient
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = Color.White
                .TextMatrix(1, 1) = ""
                .TextMatrix(1, 2) = ""
                ' The third data column exists only when the grid has at least four columns, so it
                ' is cleared only then to avoid an out-of-range column.
                If .Cols >= 4 Then .TextMatrix(1, 3) = ""
            End With
        End If
        ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Sets up both event tabs and both transient tabs for dual cyclic starts. PreviousType 0
    ''' rebuilds both event frames and 1 rebuilds only the second. Coming from 2 or 3 rebuilds
    ''' neither, so event selections made under the other dual type are kept. Tab captions and
    ''' selections are reset each time the type changes.
    ''' </summary>
    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged
        If PreviousType <> 2 Then
            If PreviousType = 0 Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If
            If PreviousType <= 1 Then
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True
            End If
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
            TAB_Event.Visible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
        ' Recorded after the setup so that a repeat event for the same type skips the rebuild.
        PreviousType = 2
        If HighlightOn Then ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Same layout as the dual-cyclic handler. PreviousType 3 marks dual sequential, so switching
    ''' between the two dual types keeps both event frames.
    ''' </summary>
    Private Sub OPT_StartTransient_DualSequential_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged
        If PreviousType <> 3 Then
            If PreviousType = 0 Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If
            If PreviousType <= 1 Then
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True
            End If
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
            TAB_Event.Visible = True
        End If

        PreviousType = 3
        If HighlightOn Then ToggleHighlightTwice()
    End Sub

End Class
