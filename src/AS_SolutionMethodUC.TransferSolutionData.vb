' Validates the solution-control inputs on this user control and copies them into
' SolutionMethodData.SolutionCtrlInfo. DataOnCloseOK runs a series of range checks and a few
' cross-field checks on the text boxes. It returns True only when none of them flagged Cancel.
' TransferSolutionData sends a shared CompleteDefinition flag through the tolerance, method,
' general and special transfer routines, in that order. Each routine can only clear that flag,
' never set it, and the final value is stored in FORMMDI(0). A block whose required numbers are
' zero is still copied, but the definition is then marked incomplete rather than rejected.
Partial Class AS_SolutionMethodUC
    Inherits System.Windows.Forms.UserControl

    ' Blocks of solution control data TransferSolutionData can store, numbered as in AS_ToleranceUC
    ' and AS_IterationsUC.
    Friend Enum SolutionControlDataBlock
        ''' <summary>
        ''' All (0) selects every block, including Special, whose transfer routine takes no
        ''' completeness flag.
        ''' </summary>
        All = 0
        Method = 1
        Tolerance = 2
        General = 3
        Special = 4
    End Enum

    'Functions to check validity of input before exiting form.

    Friend Function DataOnCloseOK() As Boolean
        ' Cancel starts False and is passed to every check. The function returns its negation, so
        ' True means that no check flagged a problem.
        Dim Cancel As Boolean
        Cursor.Current = Cursors.WaitCursor
        ' CloseFormFlag starts True. The explicit temperature checks below set it back to False
        ' when they fail, together with Cancel.
        CloseFormFlag = True
        Cancel = False
        ' Absolute tolerances must be at least 0 and have no upper limit. For example, -0.5 fails
        ' the GreaterThanOrEqualTo bound, while 0 passes here and is only treated as incomplete
        ' later in TransferTolerance.
        CommonControls.CheckParameterMagnitude(TXT_Flowrate_Tolerance_Absolute, "Flow Rate Tolerance", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_Pressure_Tolerance_Absolute, "Pressure Tolerance", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_Enthalpy_Tolerance_Absolute, "Enthalpy Tolerance", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_Concentration_Tolerance_Absolute, "Concentration", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        ' Relative tolerances use the same bounds as the absolute ones: at least 0, with no
        ' maximum.
        CommonControls.CheckParameterMagnitude(TXT_Flowrate_Tolerance_Relative, "Flow Rate Tolerance", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_Pressure_Tolerance_Relative, "Pressure Tolerance", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_Enthalpy_Tolerance_Relative, "Enthalpy Tolerance", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_Concentration_Tolerance_Relative, "Concentration", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        ' Relaxation factors must lie in the closed range 0 to 1. For example, 1.2 fails the
        ' EqualOrLessThan bound, and 1.0 passes.
        CommonControls.CheckParameterMagnitude(TXT_FlowRelaxation, "Flow Relaxation", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_PressureRelaxation, "Pressure Relaxation", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_ResistanceRelaxation, "Resistance Relaxation", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan,
                                            Cancel, False, True, "")
        ' Local iterations only need to be non-negative. A zero count passes here but makes
        ' TransferGeneral mark the definition incomplete.
        CommonControls.CheckParameterMagnitude(TXT_LocalIterations, "Local Iterations", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        ' The allowable tolerance violation must be at least 1.0. TransferGeneral also raises any
        ' smaller stored value to 1.0.
        CommonControls.CheckParameterMagnitude(TXT_LocalIterationTolerance, "Allowable Tolerance Violation", 1.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        ' In VB, And binds tighter than Or, so the parenthesised part is (recommended and index 0)
        ' or (not recommended and index 1). The whole test therefore passes for index 0, 2 or 3,
        ' and for index 1 only when OPT_Recommended is unchecked. Index 1 with the recommended
        ' option checked gets neither the segment checks nor the isothermal check.
        If CMB_MethodType.SelectedIndex = 2 Or CMB_MethodType.SelectedIndex = 0 Or CMB_MethodType.SelectedIndex = 3 _
        Or (OPT_Recommended.Checked = True And CMB_MethodType.SelectedIndex = 0 Or OPT_Recommended.Checked = False And CMB_MethodType.SelectedIndex = 1) Then
            ' The length segment size and Mach increment are checked only for the method indices
            ' selected above. The Mach increment must fall between 0 and 1 inclusive.
            CommonControls.CheckParameterMagnitude(TXT_LengthSegments, "Length Segment Size", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                                Cancel, False, True, "")
            CommonControls.CheckParameterMagnitude(TXT_MachIncrement, "Mach Number Increment ", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan,
                                                 Cancel, False, True, "")
        ElseIf CMB_MethodType.SelectedIndex = 5 Then
            ' An empty isothermal temperature is not checked here. TransferMethod instead marks
            ' the definition incomplete for it. A value that converts to below zero is reported as
            ' below absolute zero and blocks closing.
            If Not String.IsNullOrEmpty(TXT_IsothermalTemperature.Text) Then
                Dim ErrorMessage As String
                If ConvertTemperature(CommonNumbers.CSingle(TXT_IsothermalTemperature.Text, False, False), CMB_IsothermalTemperatureUnits.Text, "") < 0.0F Then
                    ErrorMessage = "Isothermal temperature is less than absolute zero."
                    ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    CloseFormFlag = False
                    Cancel = True
                End If
            End If
        End If
        ' The iteration auto-detect value has a lower bound of 10 and no maximum.
        CommonControls.CheckParameterMagnitude(TXT_AutoDetect, "Iteration AutoDetect", 10.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        'these checks have to be the first items for the next thwo limit magnitude checks:
        CheckSpecWinTemperature(TXT_MaximumTemperatureLimit, CMB_TemperatureLimitUnits, Cancel, True, "")
        CheckSpecWinTemperature(TXT_MinimumTemperatureLimit, CMB_TemperatureLimitUnits, Cancel, True, "")
        ' The comparison runs only when both limits are filled in. Both limits share
        ' CMB_TemperatureLimitUnits, so the raw numbers are compared without conversion. Equal
        ' values are also rejected, because the test is <=. For example, a maximum of 100 and a
        ' minimum of 100 shows the message.
        If Not String.IsNullOrEmpty(TXT_MaximumTemperatureLimit.Text) And Not String.IsNullOrEmpty(TXT_MinimumTemperatureLimit.Text) Then
            If CommonNumbers.CSingle(TXT_MaximumTemperatureLimit.Text, False, False) <= CommonNumbers.CSingle(TXT_MinimumTemperatureLimit.Text, False, False) Then
                Dim ErrorMessage As String
                ErrorMessage = "Minimum temperature limit cannot be greater than the maximum limit."
                ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                CloseFormFlag = False
                Cancel = True
            End If
        End If
        ' Each pressure limit is checked on its own. Unlike the temperature limits, no ordering
        ' between the maximum and minimum is enforced here.
        CheckSpecWinPressure(TXT_MaximumPressureLimit, CMB_PressureLimitUnits, "Max Pressure Limit", Cancel, True)
        CheckSpecWinPressure(TXT_MinimumPressureLimit, CMB_PressureLimitUnits, "Min Pressure Limit", Cancel, True)
        ' The iteration count and heat exchanger thermal sections only need to be non-negative. A
        ' zero iteration count is accepted here but marks the definition incomplete in
        ' TransferGeneral.
        CommonControls.CheckParameterMagnitude(TXT_MaxIterations, "Number of Iterations", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        CommonControls.CheckParameterMagnitude(TXT_NumHEXThermSections, "Number of Heat Exchanger Thermal Sections", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum,
                                            Cancel, False, True, "")
        ' True means that every check passed and the form may close.
        Return Not Cancel
    End Function

    ''' <summary>
    ''' With the default All, every block is transferred; any other value transfers just the
    ''' matching block. CompleteDefinition starts True for each call, so FORMMDI(0) reflects only
    ''' the blocks transferred in this call. For example, transferring Special alone always writes
    ''' True.
    ''' </summary>
    Friend Sub TransferSolutionData(Optional ByVal DataBlockToTransfer As SolutionControlDataBlock = SolutionControlDataBlock.All)
        Dim CompleteDefinition As Boolean
        CompleteDefinition = True
        If DataBlockToTransfer = SolutionControlDataBlock.All Or DataBlockToTransfer = SolutionControlDataBlock.Tolerance Then TransferTolerance(CompleteDefinition)
        If DataBlockToTransfer = SolutionControlDataBlock.All Or DataBlockToTransfer = SolutionControlDataBlock.Method Then TransferMethod(CompleteDefinition)
        If DataBlockToTransfer = SolutionControlDataBlock.All Or DataBlockToTransfer = SolutionControlDataBlock.General Then TransferGeneral(CompleteDefinition)
        If DataBlockToTransfer = SolutionControlDataBlock.All Or DataBlockToTransfer = SolutionControlDataBlock.Special Then TransferSpecial()
        ' FORMMDI(0) receives the completeness result of this call, overwriting any earlier value.
        FORMMDI(0) = CompleteDefinition
    End Sub

    ''' <summary>
    ''' Copies the method choice and its method-specific fields into SolutionCtrlInfo. Units are
    ''' reset to "None" first, so a method that does not use them leaves "None" rather than a stale
    ''' unit from an earlier method.
    ''' </summary>
    Private Sub TransferMethod(ByRef CompleteDefinition As Boolean)
        With SolutionMethodData.SolutionCtrlInfo
            .UseRecommendedMethod = OPT_Recommended.Checked
            .SolutionMethod = SolutionMethodFromIndex()
            .IncremType = GetIncremType()
            .LengthSegmentUnits = "None"
            .IsothermalTemperatureUnits = "None"
            Select Case .SolutionMethod
                ' The manual method turns off lumped-method initialisation and stores no segment,
                ' Mach or isothermal values.
                Case SolutionMethodEnum.ManualSolutionMethod '(PIPE CALCS)
                    .UseLumpedMethodToInitialize = False
                Case SolutionMethodEnum.IsothermalPipeModel
                    ' An empty temperature leaves the previously stored IsothermalTemperature and
                    ' override flag untouched and marks the definition incomplete. Units stay
                    ' "None" in that case.
                    If Not String.IsNullOrEmpty(TXT_IsothermalTemperature.Text) Then
                        .IsothermalTemperatureUnits = CMB_IsothermalTemperatureUnits.Text.Trim()
                        .IsothermalTemperature = CommonNumbers.CSingle(TXT_IsothermalTemperature.Text, False, False)
                        .UsePipeIsothermalWhenAvailable = CommonControls.IsCheckBoxChecked(CHK_AllowIsothermalPipeOverride)
                    Else
                        CompleteDefinition = False
                    End If
                    .UseLumpedMethodToInitialize = False
                Case SolutionMethodEnum.NodeEnergyBalanceMethod,
                     SolutionMethodEnum.PressureLoss,
                     SolutionMethodEnum.ModifiedPressureLoss,
                     SolutionMethodEnum.AdiabaticSteamSolution
                    ' Which of the four methods pass this test depends on the numeric order of
                    ' SolutionMethodEnum. Segments are entered either as a count (unitless) or as
                    ' a length with units from CMB_LengthUnits.
                    If .SolutionMethod = SolutionMethodEnum.ModifiedPressureLoss OrElse .SolutionMethod >= SolutionMethodEnum.PressureLoss Then
                        If OPT_IncrementType_NumSegment.Checked Then
                            .LengthSegmentUnits = "None"
                            ' If the segment-count box is not defined, the count becomes 0, which
                            ' marks the definition incomplete just below.
                            If ControlDefined(TXT_NumSegments) Then
                                .LengthSegments = CommonNumbers.CInteger(TXT_NumSegments.Text, False)
                            Else
                                .LengthSegments = 0.0F
                            End If
                        Else
                            .LengthSegmentUnits = CMB_LengthUnits.Text.Trim()
                            .LengthSegments = CommonNumbers.CSingle(TXT_LengthSegments.Text, False, False)  'keep the size incase we change the increment type on the main schematic form
                        End If
                        ' A segment count or size of zero, from either entry mode, marks the
                        ' definition incomplete but is still stored.
                        If .LengthSegments = 0.0F Then
                            CompleteDefinition = False
                        End If
                    End If
                    ' The Mach increment is stored for methods that pass this enum-order test. A
                    ' zero increment marks the definition incomplete.
                    If .SolutionMethod = SolutionMethodEnum.NodeEnergyBalanceMethod OrElse .SolutionMethod >= SolutionMethodEnum.PressureLoss Then
                        .MachSize = CommonNumbers.CSingle(TXT_MachIncrement.Text, False, False)
                        If .MachSize = 0.0F Then
                            CompleteDefinition = False
                        End If
                    End If
                    ' Lumped-method initialisation is read from its check box only for these four
                    ' methods. The manual and isothermal methods force it to False.
                    .UseLumpedMethodToInitialize = CommonControls.IsCheckBoxChecked(CHK_UseLumpedMethodFirst)
                ' Other methods change only the fields set before the Select: the recommended
                ' flag, method, increment type and the two units reset to "None".
                Case Else

            End Select 'With .SolutionMethod
        End With
    End Sub

    ''' <summary>
    ''' Stores tolerances for pressure, enthalpy/temperature, flow and concentration using one
    ''' pattern. Type 0 is absolute, 1 relative, 2 either and 3 both. A non-zero relative value is
    ''' required unless the type is 0, and a non-zero absolute value is required unless the type is
    ''' 1. For example, type 2 with an absolute value of 0.5 and a relative value of 0 is marked
    ''' incomplete.
    ''' </summary>
    Private Sub TransferTolerance(ByRef CompleteDefinition As Boolean)

        'Transfer Tolerances for Each Type
        'Pressure
        With SolutionMethodData.SolutionCtrlInfo
            .AbsPressure = CommonNumbers.CSingle(TXT_Pressure_Tolerance_Absolute.Text, False, False)
            .RelPressure = CommonNumbers.CSingle(TXT_Pressure_Tolerance_Relative.Text, False, False)
            ' If no option button is checked, PressureType keeps whatever value it already held.
            If OPT_PressureToleranceType_Absolute.Checked Then
                .PressureType = 0
            ElseIf OPT_PressureToleranceType_Relative.Checked Then
                .PressureType = 1
            ElseIf OPT_PressureToleranceType_Either.Checked Then
                .PressureType = 2
            ElseIf OPT_PressureToleranceType_Both.Checked Then
                .PressureType = 3
            End If
            ' Units apply only to the absolute value, so the relative-only type stores "None".
            If .PressureType <> 1 Then
                .PressureUnits = CMB_Pressure_AbsToleranceUnits.Text
            Else
                .PressureUnits = "None"
            End If
            ' For example, type 3 (both) needs both numbers non-zero. Either zero clears
            ' CompleteDefinition.
            If .PressureType <> 0 And .RelPressure = 0.0F Then
                CompleteDefinition = False
            End If
            If .PressureType <> 1 And .AbsPressure = 0.0F Then
                CompleteDefinition = False
            End If
            ' The exhaustive pressure tolerance flag is copied regardless of which tolerance type
            ' is chosen.
            .UseExhaustivePressureTolerance = CHK_UseExhaustivePressureTolerance.Checked

            'Enthalpy/Temperature
            .AbsTemperatureEnthalpy = CommonNumbers.CSingle(TXT_Enthalpy_Tolerance_Absolute.Text, False, False)
            .RelTemperatureEnthalpy = CommonNumbers.CSingle(TXT_Enthalpy_Tolerance_Relative.Text, False, False)
            If OPT_EnthalpyToleranceType_Absolute.Checked Then
                .TemperatureEnthalpyType = 0
            ElseIf OPT_EnthalpyToleranceType_Relative.Checked Then
                .TemperatureEnthalpyType = 1
            ElseIf OPT_EnthalpyToleranceType_Either.Checked Then
                .TemperatureEnthalpyType = 2
            ElseIf OPT_EnthalpyToleranceType_Both.Checked Then
                .TemperatureEnthalpyType = 3
            End If
            If .TemperatureEnthalpyType <> 1 Then
                .TemperatureEnthalpyUnits = CMB_Enthalpy_AbsToleranceUnits.Text
            Else
                .TemperatureEnthalpyUnits = "None"
            End If
            ' Enthalpy tolerances are always stored, but zero values make the definition
            ' incomplete only when IsHeatTransferModeled reports that heat transfer is present.
            If IsHeatTransferModeled() Then
                If .TemperatureEnthalpyType <> 0 And .RelTemperatureEnthalpy = 0.0F Then
                    CompleteDefinition = False
                End If
                If .TemperatureEnthalpyType <> 1 And .AbsTemperatureEnthalpy = 0.0F Then
                    CompleteDefinition = False
                End If
            End If 'heat transfer occuring

            'FlowRate
            .AbsFlow = CommonNumbers.CSingle(TXT_Flowrate_Tolerance_Absolute.Text, False, False)
            .RelFlow = CommonNumbers.CSingle(TXT_Flowrate_Tolerance_Relative.Text, False, False)
            If OPT_FlowToleranceType_Absolute.Checked Then
                .FlowType = 0
            ElseIf OPT_FlowToleranceType_Relative.Checked Then
                .FlowType = 1
            ElseIf OPT_FlowToleranceType_Either.Checked Then
                .FlowType = 2
            ElseIf OPT_FlowToleranceType_Both.Checked Then
                .FlowType = 3
            End If
            ' Flow follows the same type codes, units and completeness rules as pressure.
            If .FlowType <> 1 Then
                .FlowUnits = CMB_Flowrate_AbsToleranceUnits.Text
            Else
                .FlowUnits = "None"
            End If
            If .FlowType <> 0 And .RelFlow = 0.0F Then
                CompleteDefinition = False
            End If
            If .FlowType <> 1 And .AbsFlow = 0.0F Then
                CompleteDefinition = False
            End If

            'Concentration
            .AbsConcentration = CommonNumbers.CSingle(TXT_Concentration_Tolerance_Absolute.Text, False, False)
            .RelConcentration = CommonNumbers.CSingle(TXT_Concentration_Tolerance_Relative.Text, False, False)
            If OPT_ConcentrationToleranceType_Absolute.Checked Then
                .ConcentrationType = 0
            ElseIf OPT_ConcentrationToleranceType_Relative.Checked Then
                .ConcentrationType = 1
            ElseIf OPT_ConcentrationToleranceType_Either.Checked Then
                .ConcentrationType = 2
            ElseIf OPT_ConcentrationToleranceType_Both.Checked Then
                .ConcentrationType = 3
            End If
            ' Concentration has no unit selector, so its absolute value is always stored as
            ' "Percent".
            If .ConcentrationType <> 1 Then
                .ConcentrationUnits = "Percent"
            Else
                .ConcentrationUnits = "None"
            End If
            ' The concentration completeness rules match the other quantities: a zero value
            ' required by the chosen type clears CompleteDefinition.
            If .ConcentrationType <> 0 And .RelConcentration = 0.0F Then
                CompleteDefinition = False
            End If
            If .ConcentrationType <> 1 And .AbsConcentration = 0.0F Then
                CompleteDefinition = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Stores relaxation, balance and iteration settings. Several values are replaced by defaults
    ''' or clamped instead of only being flagged as incomplete.
    ''' </summary>
    Private Sub TransferGeneral(ByRef CompleteDefinition As Boolean)
        With SolutionMethodData.SolutionCtrlInfo
            'Relaxation Factors
            If OPT_Relax_Automatic.Checked Then
                .RelaxationType = RelaxationTypeEnum.AutomaticRelax
            ElseIf OPT_Relax_Fixed.Checked Then
                .RelaxationType = RelaxationTypeEnum.FixedRelax
            End If
            If .RelaxationType = RelaxationTypeEnum.FixedRelax Then
                .FlowRelaxation = CommonNumbers.CSingle(TXT_FlowRelaxation.Text, False, False)
                .PressureRelaxation = CommonNumbers.CSingle(TXT_PressureRelaxation.Text, False, False)
                .ResistanceRelaxation = CommonNumbers.CSingle(TXT_ResistanceRelaxation.Text, False, False)
                ' Any single zero relaxation factor marks the definition incomplete. For example,
                ' flow 0.5, pressure 0 and resistance 0.7 clears the flag.
                If .FlowRelaxation = 0.0F _
        Or .PressureRelaxation = 0.0F _
        Or .ResistanceRelaxation = 0.0F Then CompleteDefinition = False
                If CHK_UseAutoRelax.CheckState = CheckState.Checked Then
                    .UseAutoRelaxWhenFixed = True
                Else
                    .UseAutoRelaxWhenFixed = False
                End If
            End If
            ' These check boxes are phrased as "No" balance, so Unchecked enables the balance. An
            ' Indeterminate state counts as not Unchecked and disables it.
            If CHK_NoFlowBalance.CheckState = CheckState.Unchecked Then
                .FlowBalance = True
            Else
                .FlowBalance = False
            End If
            If CHK_NoEnergyBalance.CheckState = CheckState.Unchecked Then
                .EnergyBalance = True
            Else
                .EnergyBalance = False
            End If

            'Iterations
            Err.Clear()
            .MaxIterations = CommonNumbers.CInteger(TXT_MaxIterations.Text, False)
            If Err.Number > 0 Then
                .MaxIterations = Integer.MaxValue
            End If
            ' Zero global or local iterations mark the definition incomplete, but the values are
            ' still stored.
            If .MaxIterations = 0 Then CompleteDefinition = False
            .Max_Local_Iterations = CommonNumbers.CLong(TXT_LocalIterations.Text, False)
            If .Max_Local_Iterations = 0 Then CompleteDefinition = False
            ' Retries from the combo box default to 3 when the parsed value is zero or negative.
            .MaxLocalIterationRetries = CommonNumbers.CLong(CMB_LocalIteration.Text, False)
            If .MaxLocalIterationRetries <= 0 Then
                .MaxLocalIterationRetries = 3
            End If
            ' Tolerance values below 1.0 are raised to 1.0. For example, 0.5 is stored as 1.0,
            ' matching the lower bound checked in DataOnCloseOK.
            .ToleranceOnLocalIteration = CommonNumbers.CSingle(TXT_LocalIterationTolerance.Text, False, False)
            If .ToleranceOnLocalIteration < 1.0F Then
                .ToleranceOnLocalIteration = 1.0F
            End If

            'Iterations before a flow change
            If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
                .SolverNonProgressIterations = CommonNumbers.CLong(TXT_SolverNonprogress.Text, False)
            End If
            ' The check box's CheckState value is stored directly, so an Indeterminate state is
            ' kept distinct from Checked.
            .KeepHistory = CHK_KeepHistory.CheckState
            .MatrixMethod = CMB_MatrixMethod.RENVEVIAListSelectedValue()
            ' An empty auto-detect box stores 0. Otherwise the text is converted as an integer.
            If Not String.IsNullOrEmpty(TXT_AutoDetect.Text) Then
                .MaxIterBetweenFlowChangeLowering = CommonNumbers.CInteger(TXT_AutoDetect.Text, False)
            Else
                .MaxIterBetweenFlowChangeLowering = 0
            End If
        End With
    End Sub

End Class
