' Handles the check valve form's loss-model radio buttons (Kv constant, K constant, resistance
' curve), the initial-pressure and cost-inclusion options, and edits in the curve-constants grid.
' Each loss-model handler adjusts the junction's CurveFitType unless LoadFlag is set, shows or
' hides the inputs that belong to that model, picks which curve tab pages appear based on
' IsAutomatedSizingUsedAny, and then rebuilds the multiplier and transient grid headers. The
' constants grid handlers share NewGridComboIndex and RowOnFocusConst/ColOnFocusConst:
' ComboCloseUp stores the chosen list index, BeforeEdit decides which cells can be edited and what
' list they offer, and AfterEdit writes the result into FormJctObj.SpecificJunctionType. Option
' Compare Text makes every string comparison in this file, such as the TXT_Loss "0" test,
' case-insensitive.
Option Compare Text

Partial Friend Class CheckValve_Form
    Inherits System.Windows.Forms.Form
    Implements iSpecWinOptimization, iSpecWinCurveData, iCommonJunctionForm

    ''' <summary>
    ''' Selects the Kv constant model, which is the only loss model that shows the xt, ID, FD and FL
    ''' inputs, the CV guide and the info buttons, and enables BTN_CVInfo.
    ''' </summary>
    Private Sub OPT_Loss_KvConstant_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_Loss_KvConstant.CheckedChanged
        ' In EXE_Mode a runtime error skips to the next statement instead of being raised, so the
        ' rest of the layout still runs.
        If EXE_Mode Then On Error Resume Next
        ' ChkCustomVal runs only on a user change; while the form is loading (LoadFlag True) it is
        ' skipped.
        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        If LoadFlag = False Then
            ' A constant loss model has no curve, so the fit type is put back to polynomial;
            ' during load the stored type is left untouched.
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
        End If
        LossControlArrangement(Me, 0)
        ' The ampersand makes "v" the label's access key, so Alt+V moves focus to the control that
        ' follows the label in tab order.
        LBL_Loss.Text = "K&v:"

        LBL_xt.Visible = True
        TXT_xt.Visible = True
        BTN_CVInfo.Enabled = True

        BTN_CVGuide.Visible = True
        BTN_IDInfo.Visible = True
        LBL_ID.Visible = True
        LBL_IDOptional.Visible = True
        TXT_ID.Visible = True
        CMB_IDUnits.Visible = True
        BTN_FLInfo.Visible = True
        BTN_FDInfo.Visible = True
        LBL_FD.Visible = True
        LBL_FDOptional.Visible = True
        TXT_FD.Visible = True
        LBL_FL.Visible = True
        LBL_FLOptional.Visible = True
        TXT_FL.Visible = True

        ' The third argument is False here, while the K and resistance-curve handlers pass True
        ' for the same container.
        EnableControlsInContainer(Me, FRM_RestrictedArea, False, False, True)

        ' A bare "0" is cleared so the Kv field starts empty instead of showing zero.
        If TXT_Loss.Text = "0" Then
            TXT_Loss.Text = ""
        End If

        ' Under automated sizing the curve tab control stays, reduced to its first page; without
        ' sizing it is hidden entirely, since a constant model has no curve to show.
        If IsAutomatedSizingUsedAny() Then

            TAB_Curve.SelectedIndex = 0
            TAB_Curve_Graph.TabVisible = False
            TAB_Parameters.TabVisible = False
        Else
            TAB_Curve.Visible = False
        End If

        ' Headers are labelled "Kv" to match the loss input chosen above.
        SpecWindowLoadMultiplierHeaders(Me, True, "Kv", True, False, False, 0)
        With TXT_Loss
            If .Enabled And .Visible Then .Focus()
        End With

        LoadTransientGridHeaders()
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        ' Toggling twice leaves highlighting on; this only runs when highlighting was already on.
        If HighlightOn = True Then ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Selects the K constant model. It hides the same inputs the Kv handler shows and, unlike that
    ''' handler, leaves a "0" in TXT_Loss as it is.
    ''' </summary>
    Private Sub OPT_Loss_KConstant_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_Loss_KConstant.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        If LoadFlag = False Then
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
        End If
        LossControlArrangement(Me, 0)

        ' The ampersand makes "K" the access key for the loss input.
        LBL_Loss.Text = "&K:"

        LBL_xt.Visible = False
        TXT_xt.Visible = False
        BTN_CVInfo.Enabled = False
        BTN_FLInfo.Visible = False
        BTN_FDInfo.Visible = False
        BTN_IDInfo.Visible = False

        BTN_CVGuide.Visible = False
        LBL_FD.Visible = False
        LBL_FDOptional.Visible = False
        TXT_FD.Visible = False

        LBL_FL.Visible = False
        LBL_FLOptional.Visible = False
        TXT_FL.Visible = False

        LBL_ID.Visible = False
        LBL_IDOptional.Visible = False
        TXT_ID.Visible = False
        CMB_IDUnits.Visible = False


        EnableControlsInContainer(Me, FRM_RestrictedArea, True, False, True)

        If IsAutomatedSizingUsedAny() Then

            TAB_Curve.SelectedIndex = 0
            TAB_Curve_Graph.TabVisible = False
            TAB_Parameters.TabVisible = False
        Else
            TAB_Curve.Visible = False
        End If

        SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)
        With TXT_Loss
            If .Enabled And .Visible Then .Focus()
        End With

        LoadTransientGridHeaders()
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        If HighlightOn = True Then ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Selects the resistance-curve model. It shows every curve tab page, hides the Kv-only inputs,
    ''' arranges the controls with layout 1 after the visibility changes, and draws the stored
    ''' curve.
    ''' </summary>
    Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_Loss_ResistanceCurve.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If


        If LoadFlag = False Then
            ' An existing fit type is kept if it lies between polynomial and XY interpolation in
            ' enum order; for example, a value below polynomial is reset to polynomial.
            ' Constant-model handlers always reset it, but this model may keep a user's choice.
            If FormJctObj.SpecificJunctionType.CurveFitType < curvefittypeEnums.curvefittypePolynomial Or FormJctObj.SpecificJunctionType.CurveFitType > curvefittypeEnums.curvefittypeXYInterpolation Then
                FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
            End If
        End If

        TAB_Curve.Visible = True
        TAB_Curve_Graph.TabVisible = True
        TAB_Parameters.TabVisible = True

        LBL_xt.Visible = False
        TXT_xt.Visible = False
        BTN_CVInfo.Enabled = False
        BTN_FLInfo.Visible = False
        BTN_FDInfo.Visible = False
        BTN_IDInfo.Visible = False

        BTN_CVGuide.Visible = False
        LBL_FD.Visible = False
        LBL_FDOptional.Visible = False
        TXT_FD.Visible = False

        LBL_FL.Visible = False
        LBL_FLOptional.Visible = False
        TXT_FL.Visible = False

        LBL_ID.Visible = False
        LBL_IDOptional.Visible = False
        TXT_ID.Visible = False
        CMB_IDUnits.Visible = False

        EnableControlsInContainer(Me, FRM_RestrictedArea, True, False, True)

        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
        Else
            ' With sizing in use the first page is selected; otherwise page 2 of the curve tabs.
            TAB_Curve.SelectedIndex = 2
        End If

        LossControlArrangement(Me, 1)
        DisplaySpecWinCurveData(Me, FormJctObj, 0)
        ' False and an empty name are passed because the curve model has no single loss-constant
        ' label for the headers.
        SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
        With BTN_Constants
            ' Focus and the flash only happen on a user change, not while loading, to point the
            ' user at entering curve constants.
            If .Visible = True And .Enabled = True And LoadFlag = False Then
                .Focus()
                ButtonFlash(True)
            End If
        End With
        LoadTransientGridHeaders()
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        If HighlightOn = True Then ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Index 0 loads head units into the initial pressure combo; IsLoadingUnits is True only while
    ''' the list is refilled and is reset before ValidateControlInputs runs.
    ''' </summary>
    Private Sub OPT_InitialPressure_Head_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If OPT_InitialPressure_Head.Checked Then
            IsLoadingUnits = True
            LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' Same as the head option, with index 1 loading pressure units.
    ''' </summary>
    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoadingUnits = True
            LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' The cost widgets are always disabled here. Each of the three cost handlers then tests which
    ''' option is checked rather than using sender, so the same pair is sent to
    ''' CheckOptimizationOnTab whichever button raised the event: (-1,0) for none, (0,1) for report
    ''' only, (1,2) for all.
    ''' </summary>
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(sender As System.Object, e As System.EventArgs)
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False
        If OPT_IncludeCost_DoNotInclude.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub


    ''' <summary>
    ''' The cost description, cost list and set-cost button are enabled only when the cost data
    ''' category is monetary.
    ''' </summary>
    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If
        If OPT_IncludeCost_DoNotInclude.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub


    ''' <summary>
    ''' Same rule as the report-only handler: cost widgets are enabled only for monetary cost data.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If
        If OPT_IncludeCost_DoNotInclude.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then

            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' Commits a constants grid edit according to the row's RowData type. Parameter rows take their
    ''' value from NewGridComboIndex, units rows from the cell text, and loss-constant rows store a
    ''' number into CurveFitConstant; curve display modes 2 and 3 are then refreshed.
    ''' </summary>
    Private Sub GRD_Constants_AfterEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit
        RowOnFocusConst = 0
        ColOnFocusConst = 0

        With GRD_Constants
            If .RowData(e.Row) = GridDataType.gridDataTypeFlowParameter Then ' Special Points/Flow
                ' Units are reset only when the flow type actually changes; the units row is
                ' assumed to sit directly below the parameter row (e.Row + 1).
                If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then
                    FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex
                    ' An empty text argument yields the internal units for the new flow type,
                    ' which are then converted to the text shown in the units cell.
                    Dim strUnitsInternal As String = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, "")
                    Dim strNewText As String = GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.FlowType, strUnitsInternal)
                    .TextMatrix(e.Row + 1, e.Col) = strNewText
                    FormJctObj.SpecificJunctionType.FlowUnits = strUnitsInternal
                End If
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
                DisplaySpecWinCurveData(Me, FormJctObj, 3)
            ElseIf .RowData(e.Row) = GridDataType.gridDataTypeFlowUnits Then
                Dim strUnitsInternal As String = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, .Text)
                FormJctObj.SpecificJunctionType.FlowUnits = strUnitsInternal
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            ElseIf .RowData(e.Row) = GridDataType.gridDataTypePressureParameter Then ' Special Points/Pressure
                If FormJctObj.SpecificJunctionType.PressureType <> NewGridComboIndex Then
                    FormJctObj.SpecificJunctionType.PressureType = NewGridComboIndex
                    Dim strUnitsInternal As String = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, "")
                    Dim strNewText As String = GetConstantGridPressureUnits_CustomDisplay(FormJctObj.SpecificJunctionType.PressureType, True, strUnitsInternal)
                    .TextMatrix(e.Row + 1, e.Col) = strNewText
                    FormJctObj.SpecificJunctionType.PressureUnits = strUnitsInternal
                End If
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
                DisplaySpecWinCurveData(Me, FormJctObj, 3)
            ElseIf .RowData(e.Row) = GridDataType.gridDataTypePressureUnits Then
                Dim strUnitsInternal As String = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, .Text)
                FormJctObj.SpecificJunctionType.PressureUnits = strUnitsInternal
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            ' Any RowData at or above GridDataTypeLossConstants is a constant row; its index is
            ' the offset from that base, so RowData equal to base + 2 writes CurveFitConstant(2).
            ElseIf .RowData(e.Row) >= GridDataType.GridDataTypeLossConstants Then ' loss constant - change constant value
                With FormJctObj.SpecificJunctionType
                    ' A non-positive graph X maximum defaults to 50, and a positive value is
                    ' copied into the axis text box.
                    If .MaxGraphX <= 0 Then .MaxGraphX = 50
                    If .MaxGraphX > 0 Then TXT_MaxAxisValue.Text = CommonStrings.ToSTR(.MaxGraphX)
                End With
                FormJctObj.SpecificJunctionType.CurveFitConstant(.RowData(e.Row) - GridDataType.GridDataTypeLossConstants) = CommonNumbers.CSingle(.Text, False, False)
                DisplaySpecWinCurveData(Me, FormJctObj, 2)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Edits are cancelled in column 0 and in rows whose RowData is 0 or below. Otherwise ComboList
    ''' is cleared so cells edit as plain text, and column 1 of the four special-point rows gets a
    ''' pipe-separated dropdown.
    ''' </summary>
    Private Sub GRD_Constants_BeforeEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit
        If e.Col < 1 Or GRD_Constants.RowData(e.Row) <= 0 Then
            ColOnFocusConst = 0
            RowOnFocusConst = 0
            e.Cancel = True
        Else
            GRD_Constants.ComboList = ""

            If e.Col = 1 Then
                With GRD_Constants
                    If .RowData(e.Row) = GridDataType.gridDataTypeFlowParameter Then ' Special Points/Flow
                        .ComboList = GetGridPipeString(.RowData(e.Row), 0, False, False, True)
                    ElseIf .RowData(e.Row) = GridDataType.gridDataTypeFlowUnits Then ' Special Points/Flow units
                        ' The flow units list depends on the current FlowType, so the offered
                        ' units match the chosen parameter.
                        .ComboList = GetGridPipeString(.RowData(e.Row), FormJctObj.SpecificJunctionType.FlowType, False, False, True)
                    ElseIf .RowData(e.Row) = GridDataType.gridDataTypePressureParameter Then ' Special Points/Pressure
                        .ComboList = GetGridPipeString(.RowData(e.Row), 0, False, False, True)
                    ElseIf .RowData(e.Row) = GridDataType.gridDataTypePressureUnits Then
                        .ComboList = GetGridPipeString(.RowData(e.Row), FormJctObj.SpecificJunctionType.PressureType, False, False, True)
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the focus trackers after an edit mirrors what the constants grid does.
    ''' </summary>
    Private Sub GRD_LossMultiplier_AfterEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub

    ''' <summary>
    ''' The index chosen when the dropdown closes is saved here because AfterEdit reads it
    ''' afterwards to detect a changed flow or pressure type.
    ''' </summary>
    Private Sub GRD_Constants_ComboCloseUp(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.ComboCloseUp
        NewGridComboIndex = GRD_Constants.ComboIndex
    End Sub

    Private Sub GRD_Constants_KeyDownEdit(sender As System.Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Constants.KeyDownEdit
    End Sub

End Class
