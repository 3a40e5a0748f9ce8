' Re-checks the pipe form's input boxes whenever one of a set of text, enabled, read-only, checked
' or selection events fires. Each box is passed to ValidateInput with a list of check functions
' and the invalid-input tooltip. Each check returns an error message string, or Nothing when it
' passes. Whether a value is required depends on the box's Enabled or ReadOnly state, on option
' buttons, or on the selected geometry, heat-transfer model, friction type and cavitation model.
' Those selections are read once per pass and captured by the lambdas. Option Strict Off lets the
' combo selections be compared with enum members without explicit casts.
Option Strict Off
Option Explicit On

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Several checks below depend on Enabled, ReadOnly or option-button state, so EnabledChanged,
    ''' ReadOnlyChanged and CheckedChanged are wired here as well as TextChanged; toggling that
    ''' state re-runs every check. Some validated boxes, such as TXT_Length, TXT_HeatFlux and
    ''' TXT_Wavespeed's neighbours, have no event in this list. Their results refresh only when one
    ''' of the listed events fires.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles OPT_Wavespeed_User.CheckedChanged _
            , TXT_C1.ReadOnlyChanged _
            , TXT_Wavespeed.TextChanged _
            , TXT_C1.TextChanged _
            , TXT_ModulusElasticity.ReadOnlyChanged _
            , TXT_ModulusElasticity.TextChanged _
            , TXT_WallThickness.EnabledChanged _
            , TXT_WallThickness.ReadOnlyChanged _
            , TXT_WallThickness.TextChanged _
            , TXT_PoissonRatio.ReadOnlyChanged _
            , TXT_PoissonRatio.TextChanged _
            , TXT_ScalingFactor.TextChanged _
            , TXT_NonCylinder1.EnabledChanged _
            , TXT_NonCylinder1.TextChanged _
            , TXT_NonCylinder2.EnabledChanged _
            , TXT_NonCylinder2.TextChanged _
            , CMB_Geometry.SelectedIndexChanged _
            , TXT_InnerDiameter.TextChanged _
            , TXT_InnerDiameter.EnabledChanged _
            , CMB_InnerDiameterUnits.SelectedIndexChanged _
            , TXT_HTAreaRatio.TextChanged _
            , TXT_PartiallyFull.EnabledChanged _
            , TXT_PartiallyFull.TextChanged _
            , TXT_ParallelPipes.TextChanged _
            , TXT_InitialFlow.TextChanged _
            , TXT_DesignFactorHeatTransfer.TextChanged _
            , TXT_DesignFactorPipeLosses.TextChanged _
            , TXT_DesignFactorPipe.TextChanged _
            , TXT_PipeNumber.TextChanged _
            , TXT_FillingDraining_InitialGasPressure_UserSpecified.TextChanged _
            , TXT_FillingDraining_InitialGasPressure_UserSpecified.EnabledChanged _
            , TXT_FillingDraining_InitialGasTemperature_UserSpecified.TextChanged _
            , TXT_FillingDraining_InitialGasTemperature_UserSpecified.EnabledChanged _
            , CMB_FillingDraining_InterfaceLocationUnits.SelectedIndexChanged

        ' The pipe number has a single check, and its rules live entirely in ValidatePipeNum.
        ValidateInput(TXT_PipeNumber,
            New List(Of Func(Of String))({
                Function() ValidatePipeNum()
            }), TTP_InputInvalid)

        ' Length gets the usual three-step chain: presence, then numeric form, then magnitude
        ' against 0 using the strict greater-than comparison. An empty, disabled length box passes
        ' the presence step.
        ValidateInput(TXT_Length, New List(Of Func(Of String))({
            Function()
                ' A disabled length box is not required. Returning Nothing lets this step pass.
                If TXT_Length.Enabled Then
                    Return ValidateRequiredInput(TXT_Length)
                End If

                Return Nothing
            End Function,
            Function() ValidateNumericInput(TXT_Length),
            Function() CommonControls.ValidateParameterMagnitude(TXT_Length, "Pipe Length", 0,
                magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' The three design-factor boxes share the same numeric and strictly-above-zero checks.
        ' None of them has a presence check, so presence is not enforced here for these boxes.
        ValidateInput(TXT_DesignFactorPipe, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_DesignFactorPipe),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_DesignFactorPipe, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0,
                magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ValidateInput(TXT_DesignFactorPipeLosses, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_DesignFactorPipeLosses),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_DesignFactorPipeLosses, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0,
                magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ValidateInput(TXT_DesignFactorHeatTransfer, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_DesignFactorHeatTransfer),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_DesignFactorHeatTransfer, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0,
                magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' The area ratio uses the inclusive comparison against 0, unlike the strict one used for
        ' the design factors, so a ratio of exactly 0 is not rejected by the magnitude check.
        ValidateInput(TXT_HTAreaRatio, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_HTAreaRatio),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_HTAreaRatio, "Heat Transfer Area Ratio", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0,
                magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' Wall thickness is required only when the user can type into it. A read-only box or a
        ' disabled box skips the presence check, but the numeric and magnitude checks are still
        ' listed after it.
        ValidateInput(TXT_WallThickness, New List(Of Func(Of String))({
            Function()
                If TXT_WallThickness.ReadOnly OrElse (Not TXT_WallThickness.Enabled) Then
                    Return Nothing
                End If

                Return ValidateRequiredInput(TXT_WallThickness)
            End Function,
            Function() ValidateNumericInput(TXT_WallThickness),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_WallThickness, "Wall Thickness", 0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' The modulus is required unless the box is read-only. This field has no Enabled test,
        ' unlike wall thickness.
        ValidateInput(TXT_ModulusElasticity, New List(Of Func(Of String))({
            Function()
                If TXT_ModulusElasticity.ReadOnly Then
                    Return Nothing
                End If

                Return ValidateRequiredInput(TXT_ModulusElasticity)
            End Function,
            Function() ValidateNumericInput(TXT_ModulusElasticity),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_ModulusElasticity, "Modulus of Elasticity", 0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' Same pattern as the modulus: the Poisson ratio is required only while editable, and must
        ' compare strictly above 0.
        ValidateInput(TXT_PoissonRatio, New List(Of Func(Of String))({
            Function()
                If TXT_PoissonRatio.ReadOnly Then
                    Return Nothing
                End If

                Return ValidateRequiredInput(TXT_PoissonRatio)
            End Function,
            Function() ValidateNumericInput(TXT_PoissonRatio),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_PoissonRatio, "Poisson Ratio", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0,
                magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' The rock/soil modulus of rigidity is required with no condition attached, regardless of
        ' the box's state.
        ValidateInput(TXT_RockSoilModRigidity, New List(Of Func(Of String))({
            Function() ValidateRequiredInput(TXT_RockSoilModRigidity),
            Function() ValidateNumericInput(TXT_RockSoilModRigidity),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_RockSoilModRigidity, "Modulus of Rigidity", 0,
                magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' Wavespeed increase is not checked for presence, only for numeric form and a strict bound
        ' of 0.
        ValidateInput(TXT_WavespeedIncrease, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_WavespeedIncrease),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_WavespeedIncrease, "Wavespeed Percent Increase", 0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' Passes 0 and 100 as the two bound values with the inclusive comparison on both. Most
        ' fields instead pass 0 with magnitudeNoMinimum as the second pair. Presence is enforced
        ' only while the box is enabled.
        ValidateInput(TXT_PartiallyFull, New List(Of Func(Of String))({
            Function()
                If TXT_PartiallyFull.Enabled Then
                    Return ValidateRequiredInput(TXT_PartiallyFull)
                End If

                Return Nothing
            End Function,
            Function() ValidateNumericInput(TXT_PartiallyFull),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_PartiallyFull, "Percent Full Initially", 0,
                magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100,
                magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
        }), TTP_InputInvalid)

        ' Also bounded by 0 and 100, but the second comparison is magnitudeGreaterThan rather than
        ' the inclusive one used for percent full.
        ValidateInput(TXT_ScalingFactor, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_ScalingFactor),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_ScalingFactor, "Scaling Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100,
                magnitudeValueTypeEnum.magnitudeGreaterThan)
        }), TTP_InputInvalid)

        ' The parallel pipe count is checked only for numeric form and a strict bound of 0.
        ValidateInput(TXT_ParallelPipes, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_ParallelPipes),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_ParallelPipes, "Number of Parallel Pipes", 0, magnitudeValueTypeEnum.magnitudeGreaterThan,
                0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' Read once and captured by the geometry lambdas below. Each check therefore uses the
        ' selection current at the start of this pass, not a value re-read later.
        Dim geometryIdx = getGeometryIndex()

        ' Empties the box's child control collection before its checks are registered. Only the
        ' diameter and the two non-cylinder boxes are cleared this way.
        TXT_InnerDiameter.Controls.Clear()
        ' Inner diameter and both non-cylinder boxes use the same condition, geometry index at
        ' most 100 and not 4. For example, index 4 or 101 yields False, and index 3 yields True.
        ValidateInput(TXT_InnerDiameter, New List(Of Func(Of String))({
            Function() _
                CommonControls.ValidateConditionalControl(TXT_InnerDiameter, geometryIdx <= 100 AndAlso geometryIdx <> 4),
            Function() ValidateNumericInput(TXT_InnerDiameter),
            Function() _
                CommonControls.ValidateConditionalControl(TXT_InnerDiameter, geometryIdx <= 100 AndAlso geometryIdx <> 4),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_InnerDiameter, "Pipe Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0,
                magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' Here the numeric check is listed before the presence check, the reverse of most other
        ' fields. Presence is enforced only while the box is enabled.
        TXT_NonCylinder1.Controls.Clear()
        ValidateInput(TXT_NonCylinder1, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_NonCylinder1),
            Function()
                If TXT_NonCylinder1.Enabled Then
                    Return ValidateRequiredInput(TXT_NonCylinder1)
                Else
                    Return Nothing
                End If
            End Function,
            Function() _
                CommonControls.ValidateConditionalControl(TXT_NonCylinder1, geometryIdx <= 100 AndAlso geometryIdx <> 4),
            Function() _
                CommonControls.ValidateConditionalControl(TXT_NonCylinder1, geometryIdx <= 100 AndAlso geometryIdx <> 4)
        }), TTP_InputInvalid)

        ' Same geometry condition and enabled-only presence rule as the first non-cylinder box,
        ' but with a single conditional-control step.
        TXT_NonCylinder2.Controls.Clear()
        ValidateInput(TXT_NonCylinder2, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_NonCylinder2),
            Function()
                If TXT_NonCylinder2.Enabled Then
                    Return ValidateRequiredInput(TXT_NonCylinder2)
                Else
                    Return Nothing
                End If
            End Function,
            Function() _
                CommonControls.ValidateConditionalControl(TXT_NonCylinder2, geometryIdx <= 100 AndAlso geometryIdx <> 4)
        }), TTP_InputInvalid)

        ' The heat-transfer selection is cast to HT once here, and the heat-flux and
        ' ambient-temperature checks compare against it.
        Dim heatTransferModel = CType(CMB_HeatTransferModel.RENVEVIAListSelectedValue(), HT)

        ' Heat flux and ambient temperature both list an unconditional presence check. Both are
        ' also tied by ValidateConditionalControl to the HeatFlux model being selected.
        ValidateInput(TXT_HeatFlux, New List(Of Func(Of String))({
            Function() ValidateRequiredInput(TXT_HeatFlux),
            Function() ValidateNumericInput(TXT_HeatFlux),
            Function() _
                CommonControls.ValidateConditionalControl(TXT_HeatFlux, heatTransferModel = HT.HeatFlux)
        }), TTP_InputInvalid)

        ValidateInput(TXT_TAmb, New List(Of Func(Of String))({
            Function() ValidateRequiredInput(TXT_TAmb),
            Function() ValidateNumericInput(TXT_TAmb),
            Function() _
                CommonControls.ValidateConditionalControl(TXT_TAmb, heatTransferModel = HT.HeatFlux)
        }), TTP_InputInvalid)

        ' Tracing turns accept 0 through the inclusive comparison. Tracing power uses the strict
        ' one, so the two boxes differ at exactly 0.
        ValidateInput(TXT_TracingFluxTurns, New List(Of Func(Of String))({
            Function() ValidateRequiredInput(TXT_TracingFluxTurns),
            Function() ValidateNumericInput(TXT_TracingFluxTurns),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_TracingFluxTurns, "Turns", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0,
                magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ValidateInput(TXT_TracingPower, New List(Of Func(Of String))({
            Function() ValidateRequiredInput(TXT_TracingPower),
            Function() ValidateNumericInput(TXT_TracingPower),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_TracingPower, "Power", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' Insulation thickness is required only while enabled. When it is present, it must pass
        ' the strict bound of 0.
        ValidateInput(TXT_InsulationThickness, New List(Of Func(Of String))({
            Function()
                If TXT_InsulationThickness.Enabled Then
                    Return ValidateRequiredInput(TXT_InsulationThickness)
                Else
                    Return Nothing
                End If
            End Function,
            Function() ValidateNumericInput(TXT_InsulationThickness),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_InsulationThickness, "Insulation Thickness", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' With Option Strict Off, the selected value is converted to roughnesscorrEnum implicitly.
        Dim selectedFrictionMode As roughnesscorrEnum = CMB_FrictionType.RENVEVIAListSelectedValue()

        ' Friction is required only while the box is enabled. It is tied by
        ' ValidateConditionalControl to the rough_Exp friction mode.
        ValidateInput(TXT_Friction, New List(Of Func(Of String))({
            Function()
                If Not TXT_Friction.Enabled Then
                    Return Nothing
                End If

                Return ValidateRequiredInput(TXT_Friction)
            End Function,
            Function() ValidateNumericInput(TXT_Friction),
            Function() _
                CommonControls.ValidateConditionalControl(TXT_Friction, selectedFrictionMode = roughnesscorrEnum.rough_Exp)
        }), TTP_InputInvalid)

        ' The initial flow has only a numeric-form check. There is no presence or range rule for
        ' this box.
        ValidateInput(TXT_InitialFlow, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_InitialFlow)
        }), TTP_InputInvalid)

        ValidateInput(TXT_TemperatureOverrideValue, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_TemperatureOverrideValue),
            Function() CommonControls.ValidateParameterMagnitude(
                TXT_TemperatureOverrideValue, "Temperature Override Value", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0,
                magnitudeValueTypeEnum.magnitudeNoMinimum)
        }), TTP_InputInvalid)

        ' The three filling/draining boxes are validated only under the filling/draining
        ' cavitation model. Under any other model this pass skips them entirely.
        If ComponentData.TransientControl.CavitationModel = cavitationModelEnum.cavitationModelFillingDraining Then
            ValidateInput(TXT_FillingDraining_InitialGasPressure_UserSpecified, New List(Of Func(Of String))({
                Function()
                    ' Not binds tighter than And, so this reads as user-specified checked And (Not
                    ' liquid-full). The pressure is required only when the user supplies it and
                    ' the pipe does not start liquid-full.
                    If OPT_FillingDraining_InitialGasPressure_UserSpecified.Checked And Not OPT_FillingDraining_LiquidFull.Checked Then
                        Return ValidateRequiredInput(TXT_FillingDraining_InitialGasPressure_UserSpecified)
                    Else
                        Return Nothing
                    End If
                End Function,
                Function() ValidateNumericInput(TXT_FillingDraining_InitialGasPressure_UserSpecified),
                Function() CommonControls.ValidateParameterMagnitude(
                    TXT_FillingDraining_InitialGasPressure_UserSpecified, "Filling/Draining Initial User Specified Pressure", ConvertPressure(0, "psia", CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.Text, -1), magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            }), TTP_InputInvalid)

            ' The lower bound is 0 deg. K converted into the selected unit, so it sits at absolute
            ' zero in whatever unit is shown. If that unit were Celsius, for example, the bound
            ' would be -273.15. The pressure box above does the same with 0 psia.
            ValidateInput(TXT_FillingDraining_InitialGasTemperature_UserSpecified, New List(Of Func(Of String))({
                Function()
                    ' Same rule as the gas pressure: the value is needed only when user-specified
                    ' is checked and liquid-full is not.
                    If OPT_FillingDraining_InitialGasTemperature_UserSpecified.Checked And Not OPT_FillingDraining_LiquidFull.Checked Then
                        Return ValidateRequiredInput(TXT_FillingDraining_InitialGasTemperature_UserSpecified)
                    Else
                        Return Nothing
                    End If
                End Function,
                Function() ValidateNumericInput(TXT_FillingDraining_InitialGasTemperature_UserSpecified),
                Function() CommonControls.ValidateParameterMagnitude(
                    TXT_FillingDraining_InitialGasTemperature_UserSpecified, "Filling/Draining Initial User Specified Temperature", ConvertTemperature(0, "deg. K", CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.Text),
                    magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            }), TTP_InputInvalid)

            ' The upper bound comes from GetMaximumFillingDrainingInterfaceLocation for the
            ' selected location type, so the allowed range changes when the type changes. The type
            ' combo is not in the handler list, but the units combo is.
            ValidateInput(TXT_FillingDraining_InterfaceLocation, New List(Of Func(Of String))({
                Function()
                    ' The checks on the interface location box also report missing values in other
                    ' fields. Length is needed for every location type except
                    ' percent full. Inner diameter is needed only for
                    ' volume. Both messages show on this box, not on the
                    ' length or diameter fields.
                    If String.IsNullOrEmpty(TXT_Length.Text) And CMB_FillingDraining_InterfaceLocationType.RENVEVIAListSelectedValue() <> fillingInterfaceTypeEnum.fillingInterfaceTypePercentFull Then
                        Return "Pipe length is required"
                    Else
                        Return Nothing
                    End If
                End Function,
                 Function()
                     If String.IsNullOrEmpty(TXT_InnerDiameter.Text) And CMB_FillingDraining_InterfaceLocationType.RENVEVIAListSelectedValue() = fillingInterfaceTypeEnum.fillingInterfaceTypeVolume Then
                         Return "Pipe inner diameter is required"
                     Else
                         Return Nothing
                     End If
                 End Function,
                Function()
                    ' The interface location itself is required only when the interface option is
                    ' selected.
                    If OPT_FillingDraining_Interface.Checked Then
                        Return ValidateRequiredInput(TXT_FillingDraining_InterfaceLocation)
                    Else
                        Return Nothing
                    End If
                End Function,
                 Function() ValidateNumericInput(TXT_FillingDraining_InterfaceLocation),
                 Function() CommonControls.ValidateParameterMagnitude(TXT_FillingDraining_InterfaceLocation, "Filling/Draining Interface Location", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, GetMaximumFillingDrainingInterfaceLocation(CMB_FillingDraining_InterfaceLocationType.RENVEVIAListSelectedValue()), magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo)
            }), TTP_InputInvalid)
        End If

        ' A user wavespeed is required only when OPT_Wavespeed_User is checked. Its CheckedChanged
        ' event is in the handler list, so toggling the option re-runs this check.
        ValidateInput(TXT_Wavespeed, New List(Of Func(Of String))({
            Function()
                If OPT_Wavespeed_User.Checked Then
                    Return ValidateRequiredInput(TXT_Wavespeed)
                Else
                    Return Nothing
                End If
            End Function,
            Function() ValidateNumericInput(TXT_Wavespeed)
        }), TTP_InputInvalid)

        ' The reference pressure has only a numeric-form check.
        ValidateInput(TXT_RefPressure, New List(Of Func(Of String))({
            Function() ValidateNumericInput(TXT_RefPressure)
        }), TTP_InputInvalid)

        ' C1 follows the read-only pattern: it is required while editable, and its ReadOnlyChanged
        ' event re-runs validation.
        ValidateInput(TXT_C1, New List(Of Func(Of String))({
            Function()
                If TXT_C1.ReadOnly Then
                    Return Nothing
                End If

                Return ValidateRequiredInput(TXT_C1)
            End Function,
            Function() ValidateNumericInput(TXT_C1)
        }), TTP_InputInvalid)

        ' Pipe depth for fluid velocity is required and numeric, with no magnitude bound.
        ValidateInput(TXT_FluidVelocity_PipeDepth, New List(Of Func(Of String))({
            Function() ValidateRequiredInput(TXT_FluidVelocity_PipeDepth),
            Function() ValidateNumericInput(TXT_FluidVelocity_PipeDepth)
        }), TTP_InputInvalid)
    End Sub
End Class
