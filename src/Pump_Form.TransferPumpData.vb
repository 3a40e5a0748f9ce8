' Copies what the pump specification form shows into the pump object of the form's junction.
' Transfer_Pump_Data first passes the shared junction fields to XferCommonJctData. It then works
' out the pump category and pump type from the checked option buttons, and those two values decide
' which speed, control, flow/head, slurry-derating and thermal fields are filled from the form and
' which are reset to neutral values. Next it rebuilds the motor and VFD efficiency tables from the
' grid and runs the optimization and transient transfers. It then commits pending raw data held in
' the form's temporary arrays and recomputes the custom-name and design-alert state. Option
' Compare Text makes string comparisons in this file, such as the "(none)" test, ignore case.
Option Compare Text

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form

#Region "Global Declarations"

  'Declarations for Raw Data Form

#End Region

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls with Handles clauses; the transfer routine
    ''' below only reads their current state.
    ''' </summary>
    Public WithEvents OPT_Type_VolumetricFlowFixed As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_MassFlowFixed As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Thermal_Adiabatic As System.Windows.Forms.RadioButton
    Public WithEvents CMB_FlowTypeSlurry As RENVEVIAComboBox
    Public WithEvents CMB_NominalEfficiencyUnits As UnitComboBox
    Public WithEvents CMB_FlowPressureUnits As UnitComboBox
    Public WithEvents CMB_ControlFlowTypeSlurry As RENVEVIAComboBox
    Public WithEvents FRM_ControlExceed As System.Windows.Forms.GroupBox
    Public WithEvents FRM_StagnationControl As System.Windows.Forms.GroupBox
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    Public WithEvents TXT_MinSpeed As System.Windows.Forms.TextBox
    Public WithEvents CMB_PipingGroup As RENVEVIAComboBox
    Public WithEvents OPT_Category_PD As System.Windows.Forms.RadioButton
    Public WithEvents CMB_SelectUpstreamJct As RENVEVIAComboBox
    Public WithEvents OPT_UpstreamJct As System.Windows.Forms.RadioButton
    Public WithEvents CMB_SelectDownstreamJct As RENVEVIAComboBox

#Region "Data Transfer Routines"
    ''' <summary>
    ''' ChangeTag is used only by XferCommonJctData. Everything else is written into
    ''' FormJctObj.JPump, so the form's junction must already have its pump object set before this
    ''' runs.
    ''' </summary>
    Private Sub Transfer_Pump_Data(ByVal ChangeTag As Boolean)


        'Transfer data from form to junction properties.
        'If ChangeTag, transfer should modify PreviousChangeTime. If False, no change.

        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' With EXE_Mode set, the On Error Resume Next above makes any failing statement below be
        ' skipped. A bad number or an empty selection then leaves that property at its earlier
        ' value, and the transfer carries on.
        XferCommonJctData(Me, ChangeTag)


        ' P and the With block name the same pump, so ".Name" and "P.Name" below write the same
        ' property.
        Dim P As Pump = FormJctObj.JPump
        With P
            ' The Boolean Select just copies the check state of the close-velocity box into
            ' IntegralCheckValve; a fan can clear it again further down.
            Select Case FRM_CloseVelocity.AFTCheckBox.Checked
                Case False
                    .IntegralCheckValve = False
                Case True
                    .IntegralCheckValve = True
            End Select

            ' Category is decided in order. A centrifugal pump gets 5 when the compressor-map type
            ' is checked and Centifugal otherwise. If no category option is checked at all,
            ' PumpCategory keeps whatever value it had.
            If OPT_Category_Centrifugal.Checked Then


                If OPT_Type_CompressorMap.Checked Then
                    ' The compressor-map case stores the literal 5, not an enum member.
                    P.PumpCategory = 5
                Else
                    P.PumpCategory = GlobalDeclarations.pumpCategoryEnum.Centifugal
                End If

                ' This test runs after the compressor-map choice, so a checked interstage bleed
                ' box turns either centrifugal result into MultistageWithTakeoff.
                If FRM_InterstageBleedFlow.AFTChecked Then
                        P.PumpCategory = GlobalDeclarations.pumpCategoryEnum.MultistageWithTakeoff
                    End If
            Else
                If OPT_Category_PD.Checked Then
                    P.PumpCategory = GlobalDeclarations.pumpCategoryEnum.PositiveDisplacement
                Else
                    If OPT_Category_Fan.Checked Then
                        P.PumpCategory = GlobalDeclarations.pumpCategoryEnum.Fan
                    Else
                        If OPT_Category_PAT.Checked Then
                                P.PumpCategory = GlobalDeclarations.pumpCategoryEnum.PAT
                            End If
                        End If
                    End If
                End If


            ' The accumulation-head fields are written only for positive displacement pumps, so
            ' other categories keep their earlier values. With the box unchecked, all five values
            ' are zeroed and the flag is cleared.
            If P.PumpCategory = GlobalDeclarations.pumpCategoryEnum.PositiveDisplacement Then
                If FRM_PDAccHead.AFTChecked Then
                    P.CalcPDAccHead = True
                    P.PDAccHead_PumpType = CMB_AccHead_PumpType.RENVEVIAListSelectedValue
                    P.PDAccHead_C = CommonNumbers.CSingle(TXT_AccHead_C.Text, False, False)
                    P.PDAccHead_FluidType = CMB_AccHead_FluidType.RENVEVIAListSelectedValue
                    P.PDAccHead_K = CommonNumbers.CSingle(TXT_AccHead_K.Text, False, False)
                    P.PDAccHead_SpeedRPM = CommonNumbers.CSingle(TXT_AccHead_SpeedRPM.Text, False, False)
                Else
                    P.CalcPDAccHead = False
                    P.PDAccHead_PumpType = 0
                    P.PDAccHead_C = 0
                    P.PDAccHead_FluidType = 0
                    P.PDAccHead_K = 0
                    P.PDAccHead_SpeedRPM = 0
                End If
            End If


            ' For a multistage pump with takeoff, the checked option decides which of the pair
            ' takes a combo selection; the other is stored as -1. Every other category stores -1
            ' in both.
            Select Case P.PumpCategory
                Case Is = GlobalDeclarations.pumpCategoryEnum.MultistageWithTakeoff
                    If OPT_UpstreamJct.Checked Then
                        P.UpstreamJctForTakeoffCalcs = -1
                        P.DownstreamJctForTakeoffCalcs = CMB_SelectDownstreamJct.RENVEVIAListSelectedValue
                    Else
                        P.UpstreamJctForTakeoffCalcs = CMB_SelectUpstreamJct.RENVEVIAListSelectedValue
                        P.DownstreamJctForTakeoffCalcs = -1
                    End If
                Case Else
                    P.UpstreamJctForTakeoffCalcs = -1
                    P.DownstreamJctForTakeoffCalcs = -1
            End Select

            ' The first checked type option wins. The compressor map also maps to PumpTypeCurve,
            ' so it goes through the curve branch below. If no option is checked, PumpType is left
            ' as it was.
            If OPT_Type_PumpCurve.Checked Then
                .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeCurve
            Else
                If OPT_ReciprocatingCompressor.Checked Then
                    .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeReciprocatingCompressor
                Else
                    If OPT_Type_VolumetricFlowFixed.Checked Then
                        .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeVolFlow
                    Else
                        If OPT_Type_MassFlowFixed.Checked Then
                            .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeMassFlow
                        Else
                            If OPT_Type_HeadRiseFixed.Checked Then
                                .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeFixedHeadRise
                            Else
                                If OPT_Type_PressureRiseFixed.Checked Then
                                    .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeFixedPressureRise
                                Else
                                    If OPT_Type_FixedCompressionRatio.Checked Then
                                        .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeFixedCompressionRatio
                                    Else
                                        If OPT_Type_CompressorMap.Checked Then
                                            P.PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeCurve
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' The stored PumpType chooses which group of fields is taken from the form; fields
            ' outside the chosen branch are not touched here.
            Select Case .PumpType
                Case GlobalDeclarations.PumpTypeEnum.PumpTypeCurve

                    ' FRM_Speed is read as an option index. Only 0 and 1 are handled, so any other
                    ' result leaves the speed and control fields unchanged.
                    Select Case CommonControls.GetOption(FRM_Speed, -1)
                        Case 0 'Specify Speed
                            If Not String.IsNullOrEmpty(TXT_Speed.Text) Then
                                ' Speed is stored as the typed value divided by 100; for example
                                ' "85" becomes 0.85, and a blank field gives 1.0.
                                P.Speed = CommonNumbers.CDouble(TXT_Speed.Text, False, False) / 100
                            Else
                                P.Speed = 1.0
                            End If
                            If Not String.IsNullOrEmpty(TXT_MinSpeed.Text) Then
                                P.MinPumpSpeed = CommonNumbers.CDouble(TXT_MinSpeed.Text, False, False) / 100
                            Else
                                ' A blank minimum speed is stored as -1.
                                P.MinPumpSpeed = -1
                            End If
                            P.ControlValue = 0.0
                            P.ControlUnits = "None"
                            P.ControlType = CodeBase.Pump.ControlTypes.iNone
                        ' In control mode the speed is fixed at 1.0 and there is no minimum speed;
                        ' the setpoint text decides the control value and units.
                        Case 1 'Control Pressure or Flowrate.
                            P.Speed = 1.0
                            P.MinPumpSpeed = -1
                            P.ControlPressureStagnation = CommonControls.GetOption(FRM_StagnationControl, -1)

                            If Not String.IsNullOrEmpty(TXT_ControlSetpoint.Text) Then
                                P.ControlValue = CommonNumbers.CSingle(TXT_ControlSetpoint.Text, False, False)
                                P.ControlUnits = CMB_ControlSetpointUnits.Text

                                ' The slurry flow type is written only in settling slurry mode;
                                ' otherwise SlurryFlowType keeps its previous value.
                                If Workspace_Mod.SlurryMode = slurrymodeEnum.slurrymodeSettling Then
                                    P.SlurryFlowType = CMB_ControlFlowTypeSlurry.SelectedIndex
                                End If

                            Else
                                P.ControlValue = 0.0
                                P.ControlUnits = "None"
                            End If
                            ' ControlType comes from FRM_Control even when the setpoint is blank,
                            ' in which case the value is 0 with units "None".
                            P.ControlType = CommonControls.GetOption(FRM_Control, -1)
                    End Select

                    If EnableMisaVoFeatures Then
                        ' Because of Option Compare Text, the "(none)" list entry matches in any
                        ' letter case and is saved as "None".
                        If CMB_PipingGroup.RENVEVIAListSelectedNameText = "(none)" Then
                            P.PipingGroup = "None"
                        Else
                            P.PipingGroup = CMB_PipingGroup.RENVEVIAListSelectedNameText
                        End If
                    Else
                        P.PipingGroup = "None"
                    End If
                    P.ControlIfExceeded = CommonControls.GetOption(FRM_ControlExceed, -1)

                    ' Curve-based types do not use a design flow or head, so these fields are
                    ' reset to their neutral values.
                    P.DesignFlowHeadUnits = "None"
                    P.DesignFlowHead = 0.0
                    P.PD_FlowrateType = PDImpeller.PDFlowrateTypes.iFixed

                    P.NominalEfficiencyUnits = "None"    ' Specifying a nominal efficiency for PumpType is meaningless.

                    ' Each configuration 1 to NumConfigs gets UpdateBEP(I, 0, -1, 0); when
                    ' NumConfigs is 0 the loop does not run.
                    For I = 1 To .NumConfigs
                        P.UpdateBEP(I, 0, -1, 0)
                    Next I

                ' Fixed volumetric or mass flow pumps have no control setpoint, so the control
                ' fields are cleared before speed and design values are read.
                Case GlobalDeclarations.PumpTypeEnum.PumpTypeVolFlow, GlobalDeclarations.PumpTypeEnum.PumpTypeMassFlow
                    .ControlType = CodeBase.Pump.ControlTypes.iNone
                    .ControlValue = 0.0
                    .ControlUnits = "None"

                    If Not String.IsNullOrEmpty(TXT_Speed.Text) Then
                        P.Speed = CommonNumbers.CDouble(TXT_Speed.Text, False, False) / 100
                    Else
                        P.Speed = 1.0
                    End If
                    P.CurrentConfig = 0  'Assure changes are applied to the default configuration.
                    If Workspace_Mod.SlurryMode = slurrymodeEnum.slurrymodeSettling Then
                        P.SlurryFlowType = CMB_FlowTypeSlurry.SelectedIndex
                    End If

                    If Not String.IsNullOrEmpty(TXT_AssignedFlowPressure.Text) Then
                        P.DesignFlowHead = CommonNumbers.CSingle(TXT_AssignedFlowPressure.Text, False, False)
                        P.DesignFlowHeadUnits = CMB_FlowPressureUnits.SelectedItem.ToString
                    Else
                        P.DesignFlowHeadUnits = "None"
                        P.DesignFlowHead = 0.0
                    End If

                    If Not String.IsNullOrEmpty(TXT_NominalEfficiency.Text) Then
                        P.NominalEfficiencyUnits = CMB_NominalEfficiencyUnits.Text
                        P.NominalEfficiency = CommonNumbers.CSingle(TXT_NominalEfficiency.Text, False, False)
                    Else
                        P.NominalEfficiencyUnits = "None"
                        P.NominalEfficiency = 0.0
                    End If

                ' The reciprocating compressor has an empty branch, so none of these speed,
                ' control or design fields change for it.
                Case GlobalDeclarations.PumpTypeEnum.PumpTypeReciprocatingCompressor

                Case GlobalDeclarations.PumpTypeEnum.PumpTypeFixedHeadRise, GlobalDeclarations.PumpTypeEnum.PumpTypeFixedPressureRise, GlobalDeclarations.PumpTypeEnum.PumpTypeFixedCompressionRatio
                    .ControlType = CodeBase.Pump.ControlTypes.iNone
                    .ControlValue = 0.0
                    .ControlUnits = "None"

                    ' Fixed head, pressure-rise and compression-ratio pumps store speed as -1.
                    P.Speed = -1
                    P.CurrentConfig = 0  'Assure changes are applied to the default configuration.
                    ' If neither Fixed nor Periodic_Simple is checked, PD_FlowrateType keeps its
                    ' value, but heads, RPM and slurry flow type are still read. A blank RPM
                    ' leaves PD_SpeedRPM unchanged.
                    If OPT_FixedCond_Fixed.Checked Then
                        P.PD_FlowrateType = PDImpeller.PDFlowrateTypes.iFixed
                        If Workspace_Mod.SlurryMode = slurrymodeEnum.slurrymodeSettling Then
                            P.SlurryFlowType = CMB_FlowTypeSlurry.SelectedIndex
                        End If
                    Else
                        If OPT_FixedCond_Periodic_Simple.Checked Then
                            P.PD_FlowrateType = PDImpeller.PDFlowrateTypes.iSimplePeriodic
                        End If

                        P.PD_NumHeads = CMB_NumHeads.SelectedItem
                        If Not String.IsNullOrEmpty(TXT_FixedCond_PeriodicRPM.Text) Then
                            P.PD_SpeedRPM = CommonNumbers.CSingle(TXT_FixedCond_PeriodicRPM.Text, False, False)
                        End If

                        If Workspace_Mod.SlurryMode = slurrymodeEnum.slurrymodeSettling Then
                            P.SlurryFlowType = CMB_FixedCond_NomFlowSlurry.SelectedIndex
                        End If
                    End If


                    If Not String.IsNullOrEmpty(TXT_AssignedFlowPressure.Text) Then
                        P.DesignFlowHead = CommonNumbers.CSingle(TXT_AssignedFlowPressure.Text, False, False)
                        ' For a fixed compression ratio only the number is stored;
                        ' DesignFlowHeadUnits is not rewritten and keeps its earlier text.
                        If Not OPT_Type_FixedCompressionRatio.Checked Then P.DesignFlowHeadUnits = CMB_FlowPressureUnits.SelectedItem.ToString
                    Else
                        P.DesignFlowHeadUnits = "None"
                        P.DesignFlowHead = 0.0
                    End If

                    If Not String.IsNullOrEmpty(TXT_NominalEfficiency.Text) Then
                        P.NominalEfficiencyUnits = CMB_NominalEfficiencyUnits.Text
                        P.NominalEfficiency = CommonNumbers.CSingle(TXT_NominalEfficiency.Text, False, False)
                    Else
                        P.NominalEfficiencyUnits = "None"
                        P.NominalEfficiency = 0.0
                    End If

            End Select

            ' The stored method is then read back through FormJctObj.JPump, which is the same
            ' object as P.
            P.SlurryDerateMethod = CMB_DeratingMethod.SelectedValue

           Select Case FormJctObj.JPump.SlurryDerateMethod
                ' Methods 1, 2 and 4 share the impeller-size and efficiency-derating inputs; only
                ' method 1 also reads percent fines.
                Case 1, 2, 4    'Use GoulRS derating method.
                    P.SlurryDerateImpellerLink = CommonControls.GetOption(FRM_DeratingData, -1)
                    If Not String.IsNullOrEmpty(TXT_DerateImpellerSize.Text) Then
                        P.SlurryDerateImpellerSize = CommonNumbers.CSingle(TXT_DerateImpellerSize.Text, False, False)
                        P.SlurryDerateImpellerSizeUnits = CMB_DerateImpellerSizeUnits.Text
                    Else
                        P.SlurryDerateImpellerSize = 0.0
                        P.SlurryDerateImpellerSizeUnits = "None"
                    End If

                    P.SlurryEffDeratingType = CommonControls.GetOption(FRM_EffDerating, -1)
                    ' The efficiency derating value is replaced only for the user-specified type
                    ' with a non-blank box; otherwise the earlier value stays.
                    If P.SlurryEffDeratingType = CodeBase.Pump.DerateTypes.iUserSpecValue And Not String.IsNullOrEmpty(TXT_EffDerating.Text) Then
                        P.SlurryEffDeratingValue = CommonNumbers.CSingle(TXT_EffDerating.Text, False, False)
                    End If

                    If P.SlurryDerateMethod = 1 Then    'GoulRS method.  Can optionally specify pct fines for more detailed calcs
                        If Not String.IsNullOrEmpty(TXT_DeratePercentFines.Text) Then
                            P.SlurryDeratePercentFines = CommonNumbers.CSingle(TXT_DeratePercentFines.Text, False, False)
                        Else
                            P.SlurryDeratePercentFines = 0.0
                        End If
                    End If
                Case 3 'User Specified
                ' All three factors start at -1, and each non-blank box then overwrites its own
                ' factor. For example, head "0.9" with flow and efficiency blank gives CH 0.9, CQ
                ' -1 and CE -1.
                P.UserPumpCH = -1
                P.UserPumpCQ = -1
                P.UserPumpCE = -1
                If Not String.IsNullOrEmpty(TXT_UserHeadDerating.Text) Then P.UserPumpCH = CommonNumbers.CSingle(TXT_UserHeadDerating.Text, False, False)
                If Not String.IsNullOrEmpty(TXT_UserFlowDerating.Text) Then P.UserPumpCQ = CommonNumbers.CSingle(TXT_UserFlowDerating.Text, False, False)
                If Not String.IsNullOrEmpty(TXT_UserEffDerating.Text) Then P.UserPumpCE = CommonNumbers.CSingle(TXT_UserEffDerating.Text, False, False)
                ' Method 0 resets all three user factors to -1. Any method value not listed here
                ' changes none of the derating fields.
                Case 0 ' None
                P.UserPumpCH = -1
                P.UserPumpCQ = -1
                P.UserPumpCE = -1
                   End Select

            ' ThermalEffType is reset here, then replaced by the FRM_CompressionThermodynamics
            ' option; the percentage fields are always reset to 0 "Percent".
            .ThermalEffType = CodeBase.Pump.FricTypes.iNoLosses
            .ThermalPercentage = 0
            .ThermalPercentageUnits = "Percent"
            .ThermalEffType = CommonControls.GetOption(FRM_CompressionThermodynamics, -1)
            If P.ThermalEffType = CodeBase.Pump.FricTypes.iUserSpecValue Then
                P.PolytropicConstant = CommonNumbers.CSingle(TXT_PolytropicConstant.Text, False, False)
            End If

            ' Whatever was set just above, the adiabatic option decides the final
            ' PolytropicConstant: 0 when checked, otherwise the parsed text.
            If OPT_Thermal_Adiabatic.Checked Then
                .PolytropicConstant = 0
            Else
                .PolytropicConstant = CommonNumbers.CSingle(TXT_PolytropicConstant.Text, False, False)
            End If

            ' Stagnation is stored as 0 when the stagnation option is checked and as 1 otherwise.
            If OPT_Stagnation_Stagnation.Checked Then
                .Stagnation = 0
            Else
                .Stagnation = 1
            End If

            ' The fan settings run after the option values above, so for a fan they override
            ' Stagnation, ThermalEffType, PolytropicConstant and IntegralCheckValve.
            If OPT_Category_Fan.Checked Then
                'Stagnation must be used for a fan (results are meaningless for a fan using static pressures).
                .Stagnation = 1
                'Pump lowering pressure units do not work with gas fluid type.  The results do not allow the flowrate
                '   to increase when lowering the system pressure.  It is unclear how this problem might be resolved.
                .ThermalEffType = CodeBase.Pump.FricTypes.iNoLosses
                .PolytropicConstant = 0 'Assume isentropic compression.
                .IntegralCheckValve = False
            End If

            ' Viscosity correction and maximum efficiency settings are reset on every transfer.
            .ViscosityCorrection = 0
            .MaxEfficiencyType = CodeBase.Pump.MaxEfficiencyTypes.iMinimum
            .MaxEfficiencyFlow = 0.0
            .MaxEfficiencyFlowUnits = "None"

            ' Rated speed is stored only for a compressor map with a positive parsed speed; blank,
            ' "0" or a negative entry stores 0.
            If OPT_Type_CompressorMap.Checked AndAlso CommonNumbers.CSingle(TXT_Inert_PumpSpeed.Text, False, False) > 0 Then
                .RatedPumpSpeedRPM = CommonNumbers.CSingle(TXT_Inert_PumpSpeed.Text, False, False)
            Else
                .RatedPumpSpeedRPM = 0
            End If

            ' A checked interstage bleed forces NumPumps to 0. Otherwise option 1 stores the count
            ' as typed and option 2 stores it negated, so "3" becomes 3 or -3, and the sign tells
            ' the two options apart.
            If FRM_InterstageBleedFlow.AFTChecked Then
                .NumPumps = 0
            Else
                Select Case CommonControls.GetOption(FRM_NumParallelPumps, -1)
                    Case 0
                        .NumPumps = CodeBase.Pump.NumPumpsTypes.iNoPumps
                    Case 1
                        .NumPumps = CommonNumbers.CInteger(CMB_NumPumps.Text, False)
                    Case 2
                        .NumPumps = 0 - CommonNumbers.CInteger(CMB_NumPumps.Text, False)
                End Select
            End If


            ' Efficiency data is cleared before it is re-added from the grid, so rows removed in
            ' the grid do not remain on the pump.
            P.ClearAllMotorAndVFDEffData(False)

            Dim HasEfficiencyData As Boolean = False

            ' Grid rows start at 1. Columns 1–2 give a motor pair and columns 3–4 a VFD pair. A
            ' pair is added only when both cells are numeric, so a half-filled pair is skipped
            ' while the other pair in the same row can still be added.
            If Not OPT_Category_PAT.Checked Then ' Do not add eff data to PATs
                With Me.GRD_EfficiencyData
                    For I = 1 To .Rows - 1
                        If IsNumeric(.TextMatrix(I, 1)) And IsNumeric(.TextMatrix(I, 2)) Then
                            ' Add motor eff data
                            FormJctObj.JPump.AddMotorEff(CommonNumbers.CSingle(.TextMatrix(I, 1), False, False), CommonNumbers.CSingle(.TextMatrix(I, 2), False, False))
                            HasEfficiencyData = True
                        End If
                        If IsNumeric(.TextMatrix(I, 3)) And IsNumeric(.TextMatrix(I, 4)) Then
                            ' Add VFD eff data
                            FormJctObj.JPump.AddVFDEff(CommonNumbers.CSingle(.TextMatrix(I, 3), False, False), CommonNumbers.CSingle(.TextMatrix(I, 4), False, False))
                            HasEfficiencyData = True
                        End If
                    Next I
                End With
            End If

            ' Transfer Optimization page data to object
            TransferOptimizationData()

            ' One flag covers both tables, so motor data alone still gives the VFD table power and
            ' "Percent" units.
            If HasEfficiencyData Then
                ' Set X and Y units for X-Y pairs
                P.MotorEfficiency.XUnits = CMB_EffPowerUnits.Text
                P.VFDEfficiency.XUnits = CMB_EffPowerUnits.Text
                P.MotorEfficiency.YUnits(1) = "Percent"
                P.VFDEfficiency.YUnits(1) = "Percent"
            Else
                ' No efficiency data - Set X amd Y units to None
                P.MotorEfficiency.XUnits = "None"
                P.VFDEfficiency.XUnits = "None"
                P.MotorEfficiency.YUnits(1) = "None"
                P.VFDEfficiency.YUnits(1) = "None"
            End If
        End With

        ' Transient data is transferred after the pump's With block, once the steady-state fields
        ' above are in place.
        TransferTransientData(False)

        ' Each pending raw-data slot is handled by its overwrite code. A positive code commits the
        ' object through SetRawData. A zero code can still link an unreferenced or unnamed object
        ' and then sets the code to 1. Negative codes do nothing.
        For I = 1 To NumTempRawData
            If mvarTempRawDataObj(I) IsNot Nothing Then
                If mvarTempRawDataOverwrite(I) > 0 Then
                    SetRawData(mvarTempRawDataObj(I), mvarTempRawDataOverwrite(I))

                    'Handle intermediate ILF's ... have on form, but not used or supported.
                    If mvarRawDataConfigIndex(I) > 0 Then
                        With FormJctObj.JPump.PumpConfig(mvarRawDataConfigIndex(I))
                            If mvarTempRawDataOverwrite(I) = 3 Then
                                ' Code 3 first moves every reference from the configuration's
                                ' current file name to the new key. This must happen before the
                                ' file name is overwritten, because the old name is read from the
                                ' configuration here.
                                RawDataManager.UpdateDataForAllReferences(FormJctObj, ComponentData.objtypesEnum.objtypeRawData, .RawDataFileName, mvarTempRawDataObj(I).RefKey, 7)
                            End If
                            .RawDataFileName = mvarTempRawDataObj(I).RefKey
                        End With
                        ' After a configuration is linked to new raw data, the junction's custom
                        ' name is cleared to "None".
                        FormJctObj.CustomName = "None"
                    End If

                Else    'Don't like this code, but it avoids crash from running R2, incorrect data.
                    ' A zero code with a temporary object in use links it only when nothing else
                    ' refers to it; the code is then marked 1 so later passes treat the slot as
                    ' committed.
                    If mvarTempRawDataOverwrite(I) = 0 And mvarTempRawDataObj(I).TempObjIndex > 0 Then
                        If RawDataManager(mvarTempRawDataObj(I).TempObjIndex).NumRefObjects = 0 Then
                            FormJctObj.JPump.PumpConfig(mvarRawDataConfigIndex(I)).RawDataFileName = mvarTempRawDataObj(I).RefKey
                            mvarTempRawDataOverwrite(I) = 1
                        End If
                    Else
                        If mvarTempRawDataOverwrite(I) = 0 And EmptyString(mvarTempRawDataObj(I).RefKey) Then
                            mvarTempRawDataOverwrite(I) = 1
                            SetRawData(mvarTempRawDataObj(I), mvarTempRawDataOverwrite(I))
                            FormJctObj.JPump.PumpConfig(mvarRawDataConfigIndex(I)).RawDataFileName = mvarTempRawDataObj(I).RefKey
                        End If
                    End If
                End If
            End If
        Next I

        ' Handle user alerts
        If Not EmptyString(FormJctObj.CustomName) Then
            ' The junction's data is rebuilt as a string with OriginalCustomData. Unless the form
            ' is editing a custom junction, non-custom data is removed from it. If any field
            ' remains non-null, the custom name is dropped.
            Dim DataSourceType As GlobalDeclarations.datasourceEnum
            Dim sOldJCTTypeData As String = FormJctObj.JPump.BuildJctTypeData(True)
            Dim sOldJCTConfigData As String = FormJctObj.JPump.BuildJctTypeScenarioData(3, 2, sOldJCTTypeData, 0, 2, OriginalCustomData, 0, 0, DataSourceType, "", -1, 0, 0, 0, -1)
            If FormUsage <> GlobalDeclarations.specwinUsageEnum.specwinUsageCustomJctEdit Then
                sOldJCTConfigData = FormJctObj.JPump.RemoveNonCustomData(sOldJCTConfigData)
            End If
            If Not CommonStrings.AreAllFieldsNull(sOldJCTConfigData, 1) Then
                FormJctObj.CustomName = "None"
            End If
        End If

        ' Handle design alerts
        With FormJctObj
            ' Alerts are cleared and then rebuilt from the checked items in the new alarm state,
            ' so an item unchecked on the form is removed from the junction.
            .ClearAllDesignAlerts()
            For Each item As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(item.Value, CommonClass.DesignAlertStateEnum.iNewAlarmState, ComponentData.objtypesEnum.objtypeJct)
            Next
        End With

    End Sub

#End Region

End Class
