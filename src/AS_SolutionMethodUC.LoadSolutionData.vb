' Fills a solution-method settings control when it loads. The Load handler hides the control,
' fills the unit, method, matrix and local-iteration combos, and lays out controls relative to one
' another. It then calls Load_SolutionData, which copies the stored
' SolutionMethodData.SolutionCtrlInfo settings into text boxes, option buttons, check boxes and
' combos, and finally shows the control again. LoadFlag is True from the start of loading until
' the very end of the handler. A key handler sends F1 to the Help button.
Imports VB = Microsoft.VisualBasic

Partial Friend Class AS_SolutionMethodUC
    Inherits System.Windows.Forms.UserControl

#Region "****Variable Declarations****"
#End Region

#Region "****Routines and Functions****"

    Private Sub SolutionControlForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier flags down to small numbers: Shift
        ' becomes 1, Control 2 and Alt 4, so Ctrl+K (KeyData &H2004B) gives 2.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' The Help button's click handler is called directly, with the button as sender, so F1
            ' behaves the same as clicking it.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If
    End Sub
    Private Sub SolutionControlForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The control stays hidden while controls are moved and filled, and is shown again only
        ' near the end of this handler.
        Me.Visible = False
        Call SetFonts(Me)

        ' In EXE_Mode, On Error Resume Next lets a failing step in the rest of this handler be
        ' skipped and loading go on; otherwise the error is raised.
        If EXE_Mode Then On Error Resume Next
        Cancelled = False
        ' LoadFlag stays True for the whole load and is cleared only as the last step of this
        ' handler.
        LoadFlag = True

        ' The combos must be filled before Load_SolutionData, because that routine selects stored
        ' units and choices from their entries.
        Call LoadUnits()
        Call LoadMatrixMethod()
        Call LoadLocalIterationBox()

        ' The pipe thermal-section fields are hidden, and the heat-exchanger fields take their
        ' place; the limitation label sits 26 pixels below the heat-exchanger text box.
        LBL_NumPipeThermSections.Visible = False
        TXT_NumPipeThermSections.Visible = False
        LBL_NumHEXThermSections.Top = LBL_NumPipeThermSections.Top
        TXT_NumHEXThermSections.Top = TXT_NumPipeThermSections.Top
        LBL_HEXLimitation.Top = TXT_NumHEXThermSections.Top + 26

        ' The method combo is filled before Load_SolutionData sets CMB_MethodType.SelectedIndex
        ' from the stored method.
        Call LoadMethodCombo()

        ' set tops of controls on form. Use first incremental technique as model.

        CHK_UseLumpedMethodFirst.Top = LBL_MachIncrement.Top + LBL_MachIncrement.Height + 10

        ' The isothermal row shares the area below the Mach increment label. For example, with
        ' that label at Top 100 and Height 13, this label goes to 128, the text box and combo to
        ' 123, and the check box to 126, so they line up with the label text.
        LBL_IsothermalTemperature.Top = LBL_MachIncrement.Top + LBL_MachIncrement.Height + 15
        TXT_IsothermalTemperature.Top = LBL_IsothermalTemperature.Top - 5
        CMB_IsothermalTemperatureUnits.Top = LBL_IsothermalTemperature.Top - 5
        CHK_AllowIsothermalPipeOverride.Top = LBL_IsothermalTemperature.Top - 2

        ' The explanation label and the Same As Parent button stack below the lumped-method check
        ' box with 10-pixel gaps. They follow its position, not that of the isothermal row.
        LBL_SolutionExplanation.Top = CHK_UseLumpedMethodFirst.Top + CHK_UseLumpedMethodFirst.Height + 10
        BTN_SameAsParent.Top = LBL_SolutionExplanation.Top + LBL_SolutionExplanation.Height + 10

        'Set the bhm data accordingly for the component.
        Call Load_SolutionData()

        ArrangeForm()

        ' The history check box still receives its stored value in Load_SolutionData; it just
        ' can't be changed unless the control was opened from the menu.
        If CalledFromMenu = False Then
            CHK_KeepHistory.Enabled = False
        End If

        ' Below complexity 100 the button stays visible but is disabled for scenario number 1. At
        ' 100 or above it is hidden in every scenario.
        If ComplexityLevel < 100 Then
            'disable option for the base scenario
            If ScenarioMgr.CurrentNumber = 1 Then BTN_SameAsParent.Enabled = False
        Else
            'hide from the user
            BTN_SameAsParent.Visible = False
        End If

        ' For example, "RENVEVIA X" gives "X &Defaults". The & makes D the access key.
        BTN_AdvDefaults.Text = AFTAppName.Replace("RENVEVIA", "").Trim & " &Defaults"

        ' The control is made visible only after every field has its value, and the wait cursor is
        ' reset to the default.
        Me.Visible = True
        Cursor.Current = System.Windows.Forms.Cursors.Default

        mTemperatureLimitData.Text = "Temperature and Pressure Limit Data"
        LoadFlag = False

    End Sub
    ''' <summary>
    ''' Copies each field of SolutionMethodData.SolutionCtrlInfo into its control. The pressure,
    ''' enthalpy, flow and concentration groups share one pattern: clear the text boxes, check the
    ''' option for the type code (0 absolute, 1 relative, 2 either, 3 both), then fill only the
    ''' boxes that code uses. A code outside 0 to 3 leaves both boxes empty.
    ''' </summary>
    Private Sub Load_SolutionData()
        Dim SUCCESS As Boolean
        Dim ErrorMessage As String

        With SolutionMethodData.SolutionCtrlInfo

            ' Load the Pressure Tolerance Data
            TXT_Pressure_Tolerance_Absolute.Text = vbNullString
            ' Both boxes are emptied first because only some are refilled; a relative-only setting
            ' must not show an old absolute value.
            TXT_Pressure_Tolerance_Relative.Text = vbNullString
            Call ClearOptions(FRM_Pressure)

            ' Codes 2 and 3 are listed in reverse order here: 3 is Both and 2 is Either.
            Select Case .PressureType
                Case 0
                    OPT_PressureToleranceType_Absolute.Checked = True
                Case 1
                    OPT_PressureToleranceType_Relative.Checked = True
                Case 3
                    OPT_PressureToleranceType_Both.Checked = True
                Case 2
                    OPT_PressureToleranceType_Either.Checked = True
            End Select

            Select Case .PressureType
                Case 0 'Absolute
                    TXT_Pressure_Tolerance_Absolute.Text = ToSTR(.AbsPressure)
                    ' A units combo is selected only when an absolute value is used (codes 0, 2
                    ' and 3); relative tolerances have no units.
                    SUCCESS = Change_ComboBox_ListIndex(CMB_Pressure_AbsToleranceUnits, .PressureUnits.Trim)

                Case 1 'Relative
                    TXT_Pressure_Tolerance_Relative.Text = ToSTR(.RelPressure)
                Case 2, 3 'Either or Both
                    TXT_Pressure_Tolerance_Absolute.Text = ToSTR(.AbsPressure)
                    TXT_Pressure_Tolerance_Relative.Text = ToSTR(.RelPressure)
                    SUCCESS = Change_ComboBox_ListIndex(CMB_Pressure_AbsToleranceUnits, .PressureUnits.Trim)
            End Select

            CHK_UseExhaustivePressureTolerance.Checked = .UseExhaustivePressureTolerance

            ' When heat transfer is not modeled, the enthalpy and temperature-limit frames are
            ' disabled and their fields are not reloaded. Because the temperature-limit frame is
            ' disabled, the limit values further down are skipped too.
            If IsHeatTransferModeled() Then
                Call EnableControlsInContainer(Nothing, FRM_EnthalpyTolerance, True, , True)
                Call EnableControlsInContainer(Nothing, FRM_GlobalTemperatureLimits, True, , True)

                ' Load the Enthalpy Tolerance Data

                TXT_Enthalpy_Tolerance_Absolute.Text = vbNullString
                TXT_Enthalpy_Tolerance_Relative.Text = vbNullString
                Call ClearOptions(FRM_EnthalpyTolerance)
                Select Case .TemperatureEnthalpyType
                    Case 0
                        OPT_EnthalpyToleranceType_Absolute.Checked = True
                    Case 1
                        OPT_EnthalpyToleranceType_Relative.Checked = True
                    Case 3
                        OPT_EnthalpyToleranceType_Both.Checked = True
                    Case 2
                        OPT_EnthalpyToleranceType_Either.Checked = True
                End Select

                Select Case .TemperatureEnthalpyType
                    Case 0 'Absolute
                        TXT_Enthalpy_Tolerance_Absolute.Text = ToSTR(.AbsTemperatureEnthalpy)
                        SUCCESS = Change_ComboBox_ListIndex(CMB_Enthalpy_AbsToleranceUnits, .TemperatureEnthalpyUnits.Trim)

                    Case 1 'Relative
                        TXT_Enthalpy_Tolerance_Relative.Text = ToSTR(.RelTemperatureEnthalpy)
                    Case 2, 3 'Either or Both
                        TXT_Enthalpy_Tolerance_Absolute.Text = ToSTR(.AbsTemperatureEnthalpy)
                        TXT_Enthalpy_Tolerance_Relative.Text = ToSTR(.RelTemperatureEnthalpy)
                        SUCCESS = Change_ComboBox_ListIndex(CMB_Enthalpy_AbsToleranceUnits, .TemperatureEnthalpyUnits.Trim)
                End Select
            Else
                ' hx not being modeled. simply disable these options
                Call EnableControlsInContainer(Nothing, FRM_EnthalpyTolerance, False, , True)
                Call EnableControlsInContainer(Nothing, FRM_GlobalTemperatureLimits, False, , True)
            End If

            ' The flow tolerances follow the same pattern as pressure, with their own units combo.
            TXT_Flowrate_Tolerance_Absolute.Text = vbNullString
            TXT_Flowrate_Tolerance_Relative.Text = vbNullString
            Call ClearOptions(FRM_Flowrate)

            Select Case .FlowType
                Case 0
                    OPT_FlowToleranceType_Absolute.Checked = True
                Case 1
                    OPT_FlowToleranceType_Relative.Checked = True
                Case 3
                    OPT_FlowToleranceType_Both.Checked = True
                Case 2
                    OPT_FlowToleranceType_Either.Checked = True
            End Select

            Select Case .FlowType

                Case 0 'Absolute
                    TXT_Flowrate_Tolerance_Absolute.Text = ToSTR(.AbsFlow)
                    SUCCESS = Change_ComboBox_ListIndex(CMB_Flowrate_AbsToleranceUnits, .FlowUnits.Trim)

                Case 1 'Relative
                    TXT_Flowrate_Tolerance_Relative.Text = ToSTR(.RelFlow)

                Case 2, 3 'Either or Both
                    TXT_Flowrate_Tolerance_Absolute.Text = ToSTR(.AbsFlow)
                    TXT_Flowrate_Tolerance_Relative.Text = ToSTR(.RelFlow)
                    SUCCESS = Change_ComboBox_ListIndex(CMB_Flowrate_AbsToleranceUnits, .FlowUnits.Trim)

            End Select

            ' Concentration tolerances have no units combo, so only the text boxes are filled.
            TXT_Concentration_Tolerance_Absolute.Text = vbNullString
            TXT_Concentration_Tolerance_Relative.Text = vbNullString
            Call ClearOptions(FRM_ConcentrationTolerance)

            Select Case .ConcentrationType
                Case 0
                    OPT_ConcentrationToleranceType_Absolute.Checked = True
                Case 1
                    OPT_ConcentrationToleranceType_Relative.Checked = True
                Case 3
                    OPT_ConcentrationToleranceType_Both.Checked = True
                Case 2
                    OPT_ConcentrationToleranceType_Either.Checked = True
            End Select

            Select Case .ConcentrationType
                Case 0 'Absolute
                    TXT_Concentration_Tolerance_Absolute.Text = ToSTR(.AbsConcentration)

                Case 1 'Relative
                    TXT_Concentration_Tolerance_Relative.Text = ToSTR(.RelConcentration)

                Case 2, 3 'Either or Both
                    TXT_Concentration_Tolerance_Absolute.Text = ToSTR(.AbsConcentration)
                    TXT_Concentration_Tolerance_Relative.Text = ToSTR(.RelConcentration)

            End Select

            ' Relaxation code 0 is automatic and 1 is fixed. The relaxation factors below are
            ' loaded only for fixed; for automatic those boxes are left as they are.
            Select Case .RelaxationType
                Case 0
                    OPT_Relax_Automatic.Checked = True
                Case 1
                    OPT_Relax_Fixed.Checked = True
            End Select

            If .RelaxationType = 1 Then ' Relaxation type is Fixed (non-automatic)
                TXT_FlowRelaxation.Text = ToSTR(.FlowRelaxation)
                TXT_PressureRelaxation.Text = ToSTR(.PressureRelaxation)
                TXT_ResistanceRelaxation.Text = ToSTR(.ResistanceRelaxation)

                ' -1 is the numeric value of VB True; any other stored value unchecks the box.
                If .UseAutoRelaxWhenFixed = -1 Then
                    CHK_UseAutoRelax.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    CHK_UseAutoRelax.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If

            ' Load the solution methods and bring up the existing
            Call ClearOptions(_FRM_TabFolder_0)

            'per tracker#1060:
            '   -Auto Path no longer exists, so adjust any components to use Lumped.
            '   -Testing part of this is in AnalysisSetup_Mod.Load_SolutionControlData
            If .SolutionMethod = 1 Then .SolutionMethod = 6

            If .UseRecommendedMethod = True Then
                ' Auto path is now lumped
                OPT_Recommended.Checked = True
            Else
                OPT_UserSpecified.Checked = True
            End If

            ' The combo index is taken after the remap above, so a stored method 1 selects the
            ' entry for method 6.
            CMB_MethodType.SelectedIndex = IndexFromSolutionMethod()
            SetIncremType(.IncremType)

            ' Method 0 needs no extra fields, 7 is isothermal and 2 to 5 are incremental; any
            ' other code loads nothing here.
            Select Case .SolutionMethod

                Case 0 ' Pressure Penalty Method
                    ' Nothing special for PP solution method

                Case 7 ' Isothermal Method
                    ' Isothermal Method
                    TXT_IsothermalTemperature.Text = vbNullString
                    ' The temperature is shown only when its stored units exist and were selected,
                    ' so a number never appears next to the wrong unit.
                    If UnitsExist(.IsothermalTemperatureUnits) Then
                        SUCCESS = Change_ComboBox_ListIndex(CMB_IsothermalTemperatureUnits, .IsothermalTemperatureUnits.Trim)
                        If SUCCESS Then TXT_IsothermalTemperature.Text = ToSTR(.IsothermalTemperature)
                    End If
                    SetCheckBox(CHK_AllowIsothermalPipeOverride, .UsePipeIsothermalWhenAvailable)

                Case 2 To 5
                    ' Incremental Method Options
                    Select Case .SolutionMethod
                        ' Methods 2, 4 and 5 use a Mach increment, and 3, 4 and 5 use length, so 4
                        ' and 5 fill both. Zero or negative sizes leave the boxes unchanged.
                        Case 2, 4 To 5
                            ' Increment By Mach
                            If .MachSize > 0 Then TXT_MachIncrement.Text = ToSTR(.MachSize)
                    End Select

                    Select Case .SolutionMethod
                        Case 3, 4 To 5
                            ' Increment By Length
                            If .LengthSegments > 0 Then TXT_LengthSegments.Text = ToSTR(.LengthSegments)
                            ' The same LengthSegments value fills both the length box and the
                            ' segment-count box. The stored units decide which option is checked:
                            ' with no units it counts segments, otherwise it is a length in the
                            ' selected unit.
                            If .LengthSegments > 0 Then TXT_NumSegments.Text = ToSTR(.LengthSegments)

                            If Not UnitsExist(.LengthSegmentUnits) Then
                                OPT_IncrementType_NumSegment.Checked = True
                            Else
                                OPT_IncrementType_Length.Checked = True
                                SUCCESS = Change_ComboBox_ListIndex(CMB_LengthUnits, .LengthSegmentUnits)
                            End If
                    End Select

                    ' The lumped-first check box is loaded for every incremental method, 2 through
                    ' 5.
                    SetCheckBox(CHK_UseLumpedMethodFirst, .UseLumpedMethodToInitialize)
                Case Else
                    'nothing
            End Select

            ' These check boxes are inverted: an EnergyBalance of False checks "no energy
            ' balance", and the same holds for FlowBalance.
            If Not .EnergyBalance Then
                CHK_NoEnergyBalance.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_NoEnergyBalance.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            If Not .FlowBalance Then
                CHK_NoFlowBalance.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_NoFlowBalance.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' Limits are loaded only while their frame is enabled; the temperature frame's state
            ' was set just above by the heat-transfer test.
            If FRM_GlobalTemperatureLimits.Enabled Then
                TXT_MaximumTemperatureLimit.Text = vbNullString
                TXT_MinimumTemperatureLimit.Text = vbNullString

                'Check to see if the temperature units are set for the maximum and minimum limits
                If UnitsExist(.MaxMinTemperatureLimitUnits) Then
                    SUCCESS = Change_ComboBox_ListIndex(CMB_TemperatureLimitUnits, .MaxMinTemperatureLimitUnits.Trim)

                    If SUCCESS Then
                        ' A stored limit of -10000 or less is treated as unset and leaves the box
                        ' empty; for example, -10000 shows nothing and -40 shows "-40".
                        If .MaxTemperatureLimit > -10000 Then TXT_MaximumTemperatureLimit.Text = ToSTR(.MaxTemperatureLimit)
                        If .MinTemperatureLimit > -10000 Then TXT_MinimumTemperatureLimit.Text = ToSTR(.MinTemperatureLimit)

                    End If
                End If
            End If

            If FRM_GlobalPressureLimits.Enabled Then
                TXT_MaximumPressureLimit.Text = vbNullString
                TXT_MinimumPressureLimit.Text = vbNullString

                'Check to see if the pressure units are set for the maximum and minimum limits
                If UnitsExist(.MaxMinPressureLimitUnits) Then
                    SUCCESS = Change_ComboBox_ListIndex(CMB_PressureLimitUnits, .MaxMinPressureLimitUnits.Trim)

                    If SUCCESS Then
                        If .MaxPressureLimit > -10000 Then TXT_MaximumPressureLimit.Text = ToSTR(.MaxPressureLimit)
                        If .MinPressureLimit > -10000 Then TXT_MinimumPressureLimit.Text = ToSTR(.MinPressureLimit)
                    End If
                End If
            End If

            TXT_MaxIterations.Text = ToSTR(.MaxIterations)

            TXT_LocalIterations.Text = ToSTR(.Max_Local_Iterations)
            ' The retries combo is selected by matching the number's text, so a stored 3 must
            ' appear in the list as "3".
            SUCCESS = Change_ComboBox_ListIndex(CMB_LocalIteration, ToSTR(.MaxLocalIterationRetries))

            TXT_LocalIterationTolerance.Text = ToSTR(.ToleranceOnLocalIteration)

            ' The non-progress iteration count is shown only when automated sizing is used
            ' anywhere.
            If IsAutomatedSizingUsedAny() Then
                TXT_SolverNonprogress.Text = ToSTR(.SolverNonProgressIterations)
            End If

            ' KeepHistory is assigned straight to CheckState, so 0 means unchecked, 1 checked and
            ' 2 indeterminate.
            CHK_KeepHistory.CheckState = .KeepHistory

            ' The combo's own lookup turns the stored MatrixMethod value into a list index.
            CMB_MatrixMethod.SelectedIndex = CMB_MatrixMethod.RENVEVIAListGetIndex(.MatrixMethod)

            ' Zero or less leaves the auto-detect box unchanged.
            If .MaxIterBetweenFlowChangeLowering > 0 Then
                TXT_AutoDetect.Text = ToSTR(.MaxIterBetweenFlowChangeLowering)
            End If

            ' Thermal Sections for heat exchangers
            TXT_NumHEXThermSections.Text = ToSTR(.NumHEXThermSections)
            ' The label text is built as a heading, then a blank line, then one heat-exchanger
            ' model per line; the Load handler places this label under the heat-exchanger text
            ' box.
            ErrorMessage = "Heat exchanger thermal sectioning only works for these heat exchanger models:" & vbNewLine
            ErrorMessage = ErrorMessage & vbNewLine & "  - Controlled Downstream Temperature"
            ErrorMessage = ErrorMessage & vbNewLine & "  - Enthalpy Stagnation Rise"
            ErrorMessage = ErrorMessage & vbNewLine & "  - Specified Heat Rate In Constant"
            ErrorMessage = ErrorMessage & vbNewLine & "  - Specified Heat Rate In vs. Flow"
            ErrorMessage = ErrorMessage & vbNewLine & "  - Temperature Stagnation Rise"
            LBL_HEXLimitation.Text = ErrorMessage


            Call FillAdvancedGrid()

        End With

    End Sub
    ''' <summary>
    ''' Fills the unit combos that Load_SolutionData later selects from. The pressure and flow
    ''' tolerance combos each pass through two loaders, and one temperature loader fills both the
    ''' limit combo and the isothermal combo.
    ''' </summary>
    Private Sub LoadUnits()
        ' Load the units for the fields

        Call LoadInitialPressureUnits(ParameterData.PressureType, CMB_Pressure_AbsToleranceUnits, True)
        Call LoadFlowRateUnits(ParameterData.FlowType, CMB_Flowrate_AbsToleranceUnits)
        Call Load_PressureAbsolute_Units(CMB_Pressure_AbsToleranceUnits)
        Call Load_MassFlowRate_Units(CMB_Flowrate_AbsToleranceUnits)
        Call Load_Enthalpy_Units(CMB_Enthalpy_AbsToleranceUnits)
        Call Load_Temperature_Units(CMB_TemperatureLimitUnits)
        Call Load_Pressure_Units(CMB_PressureLimitUnits)
        Call Load_Temperature_Units(CMB_IsothermalTemperatureUnits)

    End Sub
#End Region

End Class
