' Keeps the header rows of four transient data grids on the control valve form in step with the
' form's option buttons and combo boxes. A change to the override function enables and relabels
' the override type options and value inputs, checks the option that matches the stored pressure
' or flow type, and then rebuilds the grid headers. A change to the override units triggers the
' same rebuild. LoadTransientGridHeaders walks the two control transient grids and the two failure
' transient grids in turn, setting for each its column count, two-line captions, row numbers and
' alignment, then sizes all four grids and loads the first row of the first grid. The captions are
' read from the current checked state of the options, so handlers must finish updating those
' options before they call the rebuild.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The loss options choose the coefficient named in column 2 of the headers: K gives "K", Kv
    ''' constant gives "Kv", and both Cv and None give "Cv".
    ''' </summary>
    Public WithEvents OPT_Loss_K As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Loss_Cv As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Loss_None As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Valve type options apply only to the two control grids in set point mode. PRV or PSV gives a
    ''' control pressure caption, FCV gives a mass flow caption and PDCV gives a DP caption. If none
    ''' of them is checked, column 2 keeps whatever text it already had.
    ''' </summary>
    Public WithEvents OPT_ValveType_FCV As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ValveType_PSV As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ValveType_PRV As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ValveType_PDCV As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The two failure grids never read the valve type or the set point option. Their column 2
    ''' always names a loss coefficient.
    ''' </summary>
    Public WithEvents GRD_FailureTransientData_ClosingTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents GRD_FailureTransientData_OpeningTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    ''' <summary>
    ''' This absolute option governs only the two failure grids. The separate absolute option
    ''' declared below governs the two control grids in set point mode. When either is unchecked,
    ''' the matching captions read as a percent of steady state and carry no unit.
    ''' </summary>
    Public WithEvents OPT_AbsoluteTransientFailure_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents OPT_AbsoluteTransient_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Loss_KvConstant As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' When checked, the control grids list the controlled quantity against time. When unchecked,
    ''' they list the loss coefficient against time, as the failure grids do.
    ''' </summary>
    Public WithEvents OPT_TransientParameter_SetPoint As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Reconfigures the override inputs for the chosen function and then rebuilds the grid headers.
    ''' The rebuild reads both the function and the Head option's checked state, so it has to run
    ''' after both branches below have set them.
    ''' </summary>
    Private Sub CMB_OverrideFunction_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_OverrideFunction.SelectedIndexChanged
        ' When EXE_Mode is set, any runtime error in this handler is skipped and execution resumes
        ' at the next statement. Otherwise errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        ' The two pressure functions share one branch and high flow has its own. Every other
        ' value, including none, falls to the branch that disables the override inputs.
        Select Case CMB_OverrideFunction.RENVEVIAListSelectedValue()
            Case _
                GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure,
                GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure

                'Enable the heads and pressure
                OPT_OverrideType_Head.Enabled = True
                OPT_OverrideType_Pressure.Enabled = True
                LBL_OverrideSetting.Enabled = True
                ' The value box and the unit combo are enabled together with the options, so the
                ' user can enter a setpoint in the chosen unit.
                TXT_OverrideValue.Enabled = True
                CMB_OverrideUnits.Enabled = True

                ' The same two options are relabelled for each function. For the pressure
                ' functions they mean head or pressure, and the header code names column 3 "Ovrd
                ' Head" whenever Head is checked.
                OPT_OverrideType_Head.text = "Hea&d (EGL/HGL)"
                OPT_OverrideType_Pressure.text = "P&ressure"
                LBL_OverrideSetting.text = "Pressure &Setpoint:"

                CommonControls.ClearOptions(FRM_Override)

                'Set the radio buttons based on the pressure type
                Select Case ComponentData.ParameterData.PressureType
                    ' A stored PressureType of 0 checks Head and 1 checks Pressure. Any other
                    ' value checks neither option in this Select.
                    Case 0
                        OPT_OverrideType_Head.Checked = True
                    Case 1
                        OPT_OverrideType_Pressure.Checked = True
                End Select

                'Enable controls with flow and pressure options
                CommonControls.EnableControlsInContainer(Me, FRM_OverrideStagnation, True, False, True)

                CHK_OverrideAtSteady.Enabled = True

            Case _
                GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighFlow

                'Enable the heads and pressure
                OPT_OverrideType_Head.Enabled = True
                OPT_OverrideType_Pressure.Enabled = True
                LBL_OverrideSetting.Enabled = True
                TXT_OverrideValue.Enabled = True
                CMB_OverrideUnits.Enabled = True

                ' For high flow, the Head option stands for volumetric flow and the Pressure
                ' option for mass flow. The header code uses the same mapping when it names column
                ' 3, so the two must stay in step.
                OPT_OverrideType_Head.text = "Volumetric Flow &Rate"
                OPT_OverrideType_Pressure.text = "Ma&ss Flow Rate"
                LBL_OverrideSetting.text = "Flo&w Setpoint:"

                CommonControls.ClearOptions(FRM_Override)

                'Set the radio buttons based on the flow type
                Select Case ComponentData.ParameterData.FlowType
                    ' A stored FlowType of 0 selects volumetric flow and 1 selects mass flow.
                    ' Other values check neither option here.
                    Case 0
                        OPT_OverrideType_Head.Checked = True
                    Case 1
                        OPT_OverrideType_Pressure.Checked = True
                End Select

                'Enable controls with flow and pressure options
                CommonControls.EnableControlsInContainer(Me, FRM_OverrideStagnation, False, False, True)

                CHK_OverrideAtSteady.Enabled = True

            ' Reached for none and for any function value not listed above. The option captions
            ' keep their last text; only the enabled state changes.
            Case Else
                OPT_OverrideType_Head.Enabled = False
                OPT_OverrideType_Pressure.Enabled = False
                LBL_OverrideSetting.Enabled = False
                CommonControls.EnableControlsInContainer(Me, FRM_OverrideStagnation, False, False, True)
                TXT_OverrideValue.Enabled = False
                CMB_OverrideUnits.Enabled = False
                ' The at-steady box is cleared before it is disabled, so a disabled box never
                ' remains checked.
                CHK_OverrideAtSteady.CheckState = System.Windows.Forms.CheckState.Unchecked
                CHK_OverrideAtSteady.Enabled = False

        End Select

        If HighlightOn Then
            'Call the toggle highlight function twice so the cells will continue to display the highlight
            Call ToggleHighlightTwice()
        End If

        ' Headers are rebuilt last because they depend on the selections made above. For example,
        ' choosing high flow with FlowType 1 checks the Pressure option, so with overrides in use,
        ' set point and absolute modes on, the first grid's column 3 reads "Ovrd Mass Flow" over
        ' the selected override unit.
        Call LoadTransientGridHeaders()

    End Sub
    ''' <summary>
    ''' Any change to the override unit text refreshes the headers, so column 3 of the first grid
    ''' shows the new unit name.
    ''' </summary>
    Private Sub CMB_OverrideUnits_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_OverrideUnits.TextChanged
        ' A negative index means no item is selected, so the rebuild is skipped until a real
        ' selection exists.
        If CMB_OverrideUnits.SelectedIndex < 0 Then Exit Sub
        Call LoadTransientGridHeaders()

    End Sub
    ''' <summary>
    ''' Rebuilds the header row, row numbers and alignment of the four transient grids. It only
    ''' reads the form's options, combo boxes, UseControlValveOverrides and ComponentData, and sets
    ''' no option itself, so callers must update their options before calling it.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()
        Dim J As Integer
        Dim K As Integer

        ' K picks the grid: 0 is the first control transient, 1 the second control transient, 2
        ' the failure closing transient and 3 the failure opening transient. Each case repeats the
        ' same sequence on its own grid.
        For K = 0 To 3
            Select Case K
                Case 0
                    CommonControls.SetGridMaxRows(GRD_ControlTransientData_FirstTransient, 1)
                    With GRD_ControlTransientData_FirstTransient
                        ' In set point mode, column 2 holds the controlled quantity; otherwise it
                        ' holds the loss coefficient.
                        If OPT_TransientParameter_SetPoint.Checked = True Then
                            ' K is 0 here, so this grid gets the fourth override column exactly
                            ' when UseControlValveOverrides is True.
                            If K = 0 And UseControlValveOverrides = True Then
                                .Cols = 4
                            Else
                                .Cols = 3
                            End If
                            ' Row 0 is the header row, and vbCrLf splits each caption over two
                            ' lines.
                            .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                            ' The time unit text comes from Units_Mod, called with the same index
                            ' that is used into ParameterData.PreferredUnits. All four grids build
                            ' their time caption the same way.
                            .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(24, ComponentData.ParameterData.PreferredUnits(24)) & ")"
                            ' Absolute mode appends the unit name selected in CMB_ControlUnits.
                            ' The steady state branch below shows percentages and needs no unit.
                            If OPT_AbsoluteTransient_Absolute.Checked = True Then
                                If OPT_ValveType_PRV.Checked = True Or OPT_ValveType_PSV.Checked = True Then
                                    .TextMatrix(0, 2) = "Ctrl Press. " & vbCrLf & "(" & CMB_ControlUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                ElseIf OPT_ValveType_FCV.Checked = True Then
                                    .TextMatrix(0, 2) = "Mass Flow " & vbCrLf & "(" & CMB_ControlUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                ElseIf OPT_ValveType_PDCV.Checked = True Then
                                    .TextMatrix(0, 2) = "DP " & vbCrLf & "(" & CMB_ControlUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                End If

                                ' Column 3 is written only when this grid was given four columns
                                ' above, which ties its caption to UseControlValveOverrides.
                                If UseControlValveOverrides = True And .Cols = 4 Then
                                    ' Always update the column three when the overrides are used
                                    Select Case CType(CMB_OverrideFunction.RENVEVIAListSelectedValue(), GlobalDeclarations.cvoverrideFunctionEnum)
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure, GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure
                                            ' For the pressure functions, a checked Head option
                                            ' gives "Ovrd Head" and an unchecked one gives "Ovrd
                                            ' Press.". Both captions take their unit from the
                                            ' override unit combo.
                                            If OPT_OverrideType_Head.Checked Then
                                                .TextMatrix(0, 3) = "Ovrd Head " & vbCrLf & "(" & CMB_OverrideUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                            Else
                                                .TextMatrix(0, 3) = "Ovrd Press. " & vbCrLf & "(" & CMB_OverrideUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                            End If
                                        ' For high flow, a checked Head option means volumetric
                                        ' flow, matching the captions set when the function was
                                        ' chosen.
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighFlow
                                            If OPT_OverrideType_Head.Checked Then
                                                .TextMatrix(0, 3) = "Ovrd Vol. Flow" & vbCrLf & "(" & CMB_OverrideUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                            Else
                                                .TextMatrix(0, 3) = "Ovrd Mass Flow" & vbCrLf & "(" & CMB_OverrideUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                            End If
                                        ' With no override function, the fourth column is still
                                        ' shown but is labelled as not used.
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionNone
                                            .TextMatrix(0, 3) = "Override" & vbCrLf & "Not Used"
                                    End Select
                                End If
                            Else ' Steadystate
                                ' Steady state captions mirror the absolute ones as a percent of
                                ' steady state, so they carry no unit.
                                If OPT_ValveType_PRV.Checked = True Or OPT_ValveType_PSV.Checked = True Then
                                    .TextMatrix(0, 2) = "% Ctrl Press. " & vbCrLf & "of Steady State"
                                ElseIf OPT_ValveType_FCV.Checked = True Then
                                    .TextMatrix(0, 2) = "% Mass Flow " & vbCrLf & "of Steady State"
                                ElseIf OPT_ValveType_PDCV.Checked = True Then
                                    .TextMatrix(0, 2) = "% DP " & vbCrLf & "of Steady State"
                                End If

                                ' The override column follows the same percent wording whenever
                                ' its grid has four columns.
                                If UseControlValveOverrides = True And .Cols = 4 Then
                                    ' Always update the column three when the overrides are used
                                    Select Case CType(CMB_OverrideFunction.RENVEVIAListSelectedValue(), GlobalDeclarations.cvoverrideFunctionEnum)
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure, GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure
                                            If OPT_OverrideType_Head.Checked Then
                                                .TextMatrix(0, 3) = "% Ovrd Head " & vbCrLf & "of Steady State"
                                            Else
                                                .TextMatrix(0, 3) = "% Ovrd Press. " & vbCrLf & "of Steady State"
                                            End If
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighFlow
                                            If OPT_OverrideType_Head.Checked Then
                                                .TextMatrix(0, 3) = "% Ovrd Vol. Flow" & vbCrLf & "of Steady State"
                                            Else
                                                .TextMatrix(0, 3) = "% Ovrd Mass Flow" & vbCrLf & "of Steady State"
                                            End If
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionNone
                                            .TextMatrix(0, 3) = "Override" & vbCrLf & "Not Used"
                                    End Select
                                End If
                            End If
                        Else
                            ' The column count is set the same way in the loss coefficient branch.
                            ' The override column therefore appears whenever overrides are used,
                            ' even though column 2 then names a coefficient.
                            If K = 0 And UseControlValveOverrides = True Then
                                .Cols = 4
                            Else
                                .Cols = 3
                            End If
                            .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                            .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(24, ComponentData.ParameterData.PreferredUnits(24)) & ")"
                            ' Cv is the default here. None and Cv both give Cv, and any option not
                            ' listed also gives Cv.
                            If OPT_Loss_None.Checked = True Then
                                .TextMatrix(0, 2) = "Cv"
                            ElseIf OPT_Loss_Cv.Checked = True Then
                                .TextMatrix(0, 2) = "Cv"
                            ElseIf OPT_Loss_KvConstant.Checked = True Then
                                .TextMatrix(0, 2) = "Kv"
                            ElseIf OPT_Loss_K.Checked = True Then
                                .TextMatrix(0, 2) = "K"
                            Else
                                .TextMatrix(0, 2) = "Cv"
                            End If
                        End If

                        ' Rows from 1 to the last row are numbered as data points; with 11 rows,
                        ' the labels 1 through 10 are written. If the grid holds only the header
                        ' row, the loop body never runs.
                        For J = 1 To .Rows - 1
                            .TextMatrix(J, 0) = ToSTR(J)
                        Next J

                        ' Header cells are centered. Data in the time and value columns is right
                        ' aligned so digits line up, and the point number column stays centered.
                        .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

                        .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                        .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

                        ' Column 3 alignment is set only when the grid has a fourth column.
                        If .Cols = 4 Then
                            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                        End If
                    End With

                Case 1
                    ' The second control grid follows the same steps as the first.
                    CommonControls.SetGridMaxRows(GRD_ControlTransientData_SecondTransient, 1)
                    With GRD_ControlTransientData_SecondTransient
                        If OPT_TransientParameter_SetPoint.Checked = True Then
                            ' K is 1 here, so this test is always false and the grid gets three
                            ' columns.
                            If K = 0 And UseControlValveOverrides = True Then
                                .Cols = 4
                            Else
                                .Cols = 3
                            End If
                            .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                            .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(24, ComponentData.ParameterData.PreferredUnits(24)) & ")"
                            If OPT_AbsoluteTransient_Absolute.Checked = True Then
                                If OPT_ValveType_PRV.Checked = True Or OPT_ValveType_PSV.Checked = True Then
                                    .TextMatrix(0, 2) = "Ctrl Press. " & vbCrLf & "(" & CMB_ControlUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                ElseIf OPT_ValveType_FCV.Checked = True Then
                                    .TextMatrix(0, 2) = "Mass Flow " & vbCrLf & "(" & CMB_ControlUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                ElseIf OPT_ValveType_PDCV.Checked = True Then
                                    .TextMatrix(0, 2) = "DP " & vbCrLf & "(" & CMB_ControlUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                End If

                                If UseControlValveOverrides = True And .Cols = 4 Then
                                    ' Always update the column three when the overrides are used
                                    Select Case CType(CMB_OverrideFunction.RENVEVIAListSelectedValue(), GlobalDeclarations.cvoverrideFunctionEnum)
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure, GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure
                                            If OPT_OverrideType_Head.Checked Then
                                                .TextMatrix(0, 3) = "Ovrd Head " & vbCrLf & "(" & CMB_OverrideUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                            Else
                                                .TextMatrix(0, 3) = "Ovrd Press. " & vbCrLf & "(" & CMB_OverrideUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                            End If
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighFlow
                                            If OPT_OverrideType_Head.Checked Then
                                                .TextMatrix(0, 3) = "Ovrd Vol. Flow" & vbCrLf & "(" & CMB_OverrideUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                            Else
                                                .TextMatrix(0, 3) = "Ovrd Mass Flow" & vbCrLf & "(" & CMB_OverrideUnits.RENVEVIAListSelectedNameDisplayText() & ")"
                                            End If
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionNone
                                            .TextMatrix(0, 3) = "Override" & vbCrLf & "Not Used"
                                    End Select
                                End If
                            Else ' Steadystate
                                If OPT_ValveType_PRV.Checked = True Or OPT_ValveType_PSV.Checked = True Then
                                    .TextMatrix(0, 2) = "% Ctrl Press. " & vbCrLf & "of Steady State"
                                ElseIf OPT_ValveType_FCV.Checked = True Then
                                    .TextMatrix(0, 2) = "% Mass Flow " & vbCrLf & "of Steady State"
                                ElseIf OPT_ValveType_PDCV.Checked = True Then
                                    .TextMatrix(0, 2) = "% DP " & vbCrLf & "of Steady State"
                                End If

                                If UseControlValveOverrides = True And .Cols = 4 Then
                                    ' Always update the column three when the overrides are used
                                    Select Case CType(CMB_OverrideFunction.RENVEVIAListSelectedValue(), GlobalDeclarations.cvoverrideFunctionEnum)
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure, GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure
                                            If OPT_OverrideType_Head.Checked Then
                                                .TextMatrix(0, 3) = "% Ovrd Head " & vbCrLf & "of Steady State"
                                            Else
                                                .TextMatrix(0, 3) = "% Ovrd Press. " & vbCrLf & "of Steady State"
                                            End If
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighFlow
                                            If OPT_OverrideType_Head.Checked Then
                                                .TextMatrix(0, 3) = "% Ovrd Vol. Flow" & vbCrLf & "of Steady State"
                                            Else
                                                .TextMatrix(0, 3) = "% Ovrd Mass Flow" & vbCrLf & "of Steady State"
                                            End If
                                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionNone
                                            .TextMatrix(0, 3) = "Override" & vbCrLf & "Not Used"
                                    End Select
                                End If
                            End If
                        Else
                            If K = 0 And UseControlValveOverrides = True Then
                                .Cols = 4
                            Else
                                .Cols = 3
                            End If
                            .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                            .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(24, ComponentData.ParameterData.PreferredUnits(24)) & ")"
                            ' Unlike the first grid, this chain has no final fallback. If no loss
                            ' option is checked, column 2 keeps the text it had.
                            If OPT_Loss_None.Checked = True Then
                                .TextMatrix(0, 2) = "Cv"
                            ElseIf OPT_Loss_Cv.Checked = True Then
                                .TextMatrix(0, 2) = "Cv"
                            ElseIf OPT_Loss_KvConstant.Checked = True Then
                                .TextMatrix(0, 2) = "Kv"
                            ElseIf OPT_Loss_K.Checked = True Then
                                .TextMatrix(0, 2) = "K"
                            End If
                        End If

                        For J = 1 To .Rows - 1
                            .TextMatrix(J, 0) = ToSTR(J)
                        Next J

                        .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

                        .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                        .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

                        If .Cols = 4 Then
                            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                        End If
                    End With
                Case 2
                    ' The failure closing grid has no set point mode, so its value column is
                    ' always a loss coefficient.
                    CommonControls.SetGridMaxRows(GRD_FailureTransientData_ClosingTransient, 1)
                    With GRD_FailureTransientData_ClosingTransient
                        ' K is 2 here, so this grid always gets three columns.
                        If K = 0 And UseControlValveOverrides = True Then
                            .Cols = 4
                        Else
                            .Cols = 3
                        End If

                        .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                        .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(24, ComponentData.ParameterData.PreferredUnits(24)) & ")"

                        ' Absolute mode gives the bare coefficient name; otherwise the caption is
                        ' a percent of the steady state coefficient. For example, with Kv constant
                        ' checked and absolute unchecked, the caption is "% Kv of Steady State".
                        If OPT_AbsoluteTransientFailure_Absolute.Checked = True Then
                            ' None and Cv both label the column Cv. If no loss option is checked,
                            ' column 2 keeps its earlier text.
                            If OPT_Loss_None.Checked = True Then
                                .TextMatrix(0, 2) = "Cv"
                            ElseIf OPT_Loss_Cv.Checked = True Then
                                .TextMatrix(0, 2) = "Cv"
                            ElseIf OPT_Loss_KvConstant.Checked = True Then
                                .TextMatrix(0, 2) = "Kv"
                            ElseIf OPT_Loss_K.Checked = True Then
                                .TextMatrix(0, 2) = "K"
                            End If
                        Else 'Steadystate
                            If OPT_Loss_None.Checked = True Then
                                .TextMatrix(0, 2) = "% Cv of " & vbCrLf & "Steady State"
                            ElseIf OPT_Loss_Cv.Checked = True Then
                                .TextMatrix(0, 2) = "% Cv of " & vbCrLf & "Steady State"
                            ElseIf OPT_Loss_KvConstant.Checked = True Then
                                .TextMatrix(0, 2) = "% Kv of " & vbCrLf & "Steady State"
                            ElseIf OPT_Loss_K.Checked = True Then
                                .TextMatrix(0, 2) = "% K of " & vbCrLf & "Steady State"
                            End If
                        End If

                        For J = 1 To .Rows - 1
                            .TextMatrix(J, 0) = ToSTR(J)
                        Next J

                        .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

                        .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                        .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

                        If .Cols = 4 Then
                            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                        End If
                    End With

                Case 3
                    ' The failure opening grid is set up exactly like the closing grid and reads
                    ' the same failure absolute option.
                    CommonControls.SetGridMaxRows(GRD_FailureTransientData_OpeningTransient, 1)
                    With GRD_FailureTransientData_OpeningTransient
                        ' K is 3 here, so this grid also always gets three columns.
                        If K = 0 And UseControlValveOverrides = True Then
                            .Cols = 4
                        Else
                            .Cols = 3
                        End If

                        .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                        .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & Units_Mod.GetCustomDisplayUnit(24, ComponentData.ParameterData.PreferredUnits(24)) & ")"

                        If OPT_AbsoluteTransientFailure_Absolute.Checked = True Then
                            If OPT_Loss_None.Checked = True Then
                                .TextMatrix(0, 2) = "Cv"
                            ElseIf OPT_Loss_Cv.Checked = True Then
                                .TextMatrix(0, 2) = "Cv"
                            ElseIf OPT_Loss_KvConstant.Checked = True Then
                                .TextMatrix(0, 2) = "Kv"
                            ElseIf OPT_Loss_K.Checked = True Then
                                .TextMatrix(0, 2) = "K"
                            End If
                        Else ' Steadystate
                            If OPT_Loss_None.Checked = True Then
                                .TextMatrix(0, 2) = "% Cv of " & vbCrLf & "Steady State"
                            ElseIf OPT_Loss_Cv.Checked = True Then
                                .TextMatrix(0, 2) = "% Cv of " & vbCrLf & "Steady State"
                            ElseIf OPT_Loss_KvConstant.Checked = True Then
                                .TextMatrix(0, 2) = "% Kv of " & vbCrLf & "Steady State"
                            ElseIf OPT_Loss_K.Checked = True Then
                                .TextMatrix(0, 2) = "% K of " & vbCrLf & "Steady State"
                            End If
                        End If

                        ' Row labels restart at 1 for each grid, so data points are numbered per
                        ' grid.
                        For J = 1 To .Rows - 1
                            .TextMatrix(J, 0) = ToSTR(J)
                        Next J

                        .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

                        .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                        .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                        .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter

                        If .Cols = 4 Then
                            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                        End If
                    End With

            End Select

        Next K

        'Set Grids to 10 visible rows
        CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_ControlTransientData_FirstTransient, 10, 0)
        ' Sizing runs after the loop, once all four grids have their final column counts and
        ' headers.
        CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_ControlTransientData_SecondTransient, 10, 0)
        CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_FailureTransientData_ClosingTransient, 10, 0)
        CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_FailureTransientData_OpeningTransient, 10, 0)

        ' Only the first control grid is passed to LoadTransientFirstRow, and only after every
        ' grid's headers are in place.
        Call LoadTransientFirstRow(GRD_ControlTransientData_FirstTransient)

    End Sub


End Class
