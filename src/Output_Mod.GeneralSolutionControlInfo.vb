' Appends a readable summary of the solver's control settings to a list box, reading everything
' from the shared SolutionData object. Labels are localized through LanguageObj, numbers are
' formatted with ToSTR, and unit labels come from GetCustomDisplayUnit. The lines follow a fixed
' order: a blank separator, the solution method, then pressure, flow, enthalpy and optional
' concentration tolerances, then relaxation, any disabled global balances, and finally temperature
' and pressure limits. The list is never cleared, so the summary is appended after whatever the
' caller already placed in it. Two optional arguments let the caller add notes when the solver
' lowered relaxation or flow tolerance on its own.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Output_Mod

#Region "Private Methods"

    ''' <summary>
    ''' RelaxVal and FlowToleranceVal default to -1, and each note they control is added only when
    ''' its value is above zero. A caller that passes nothing, or passes zero, gets no extra notes.
    ''' Neither argument is written to, even though both are ByRef.
    ''' </summary>
    Friend Sub GeneralSolutionControlInfo(ByRef List1 As ListBox, Optional ByRef RelaxVal As Single = -1, Optional ByRef FlowToleranceVal As Single = -1)

        With List1
            ' The blank first item visually separates this block from earlier output in the same
            ' list.
            .Items.Add(" ")

            ' A method value not covered by these cases adds no method lines, but every section
            ' below still runs.
            Select Case SolutionData.SolutionMethod
                Case eSolutionMethod.MACH_NO_MARCH_SOLUTION
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mach Number March Solution Method"))
                    ' The Mach increment is a plain number and has no unit label after it.
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mach Number Increment") & "= " & ToSTR(SolutionData.MachSize))

                Case eSolutionMethod.LENGTH_MARCH_SOLUTION
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Length March Solution Method"))
                    ' Option Compare Text makes this test ignore case, so "none" also matches.
                    ' With "None", LengthSegments is a count. For example, 10 gives "Segments Per
                    ' Pipe= 10". Otherwise LengthSegments is a step length in the stored unit,
                    ' giving "Length Step Size= 10" followed by that unit's display label.
                    If SolutionData.LengthSegmentUnits = "None" Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Segments Per Pipe") & "= " & ToSTR(SolutionData.LengthSegments))
                    Else
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Length Step Size") & "= " & ToSTR(SolutionData.LengthSegments) & " " & GetCustomDisplayUnit(eUnitTypes.eLENGTH, SolutionData.LengthSegmentUnits.Trim))
                    End If

                ' Same lines as the plain Mach march, plus the length segmentation block.
                Case eSolutionMethod.MACH_NO_MARCH_LENGTH_LIMIT_SOLUTION
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mach Number March Solution Method with Length Limits"))
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mach Number Increment") & "= " & ToSTR(SolutionData.MachSize))
                    If SolutionData.LengthSegmentUnits = "None" Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Segments Per Pipe") & "= " & ToSTR(SolutionData.LengthSegments))
                    Else
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Length Step Size") & "= " & ToSTR(SolutionData.LengthSegments) & " " & GetCustomDisplayUnit(eUnitTypes.eLENGTH, SolutionData.LengthSegmentUnits.Trim))
                    End If
                ' The length segmentation comes before the Mach increment here, which reverses the
                ' order used by the Mach-with-length-limits case above.
                Case eSolutionMethod.LENGTH_MARCH_MACH_NO_LIMIT_SOLUTION
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Length March Solution Method with Mach Number Limits"))
                    If SolutionData.LengthSegmentUnits = "None" Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Segments Per Pipe") & "= " & ToSTR(SolutionData.LengthSegments))
                    Else
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Length Step Size") & "= " & ToSTR(SolutionData.LengthSegments) & " " & GetCustomDisplayUnit(eUnitTypes.eLENGTH, SolutionData.LengthSegmentUnits.Trim))
                    End If
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mach Number Increment") & "= " & ToSTR(SolutionData.MachSize))
                Case eSolutionMethod.LUMPED_ADIABATIC_SOLUTION
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Lumped Adiabatic Method"))
                Case eSolutionMethod.LUMPED_ISOTHERMAL_SOLUTION
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Lumped Isothermal Method"))
                    ' The isothermal temperature uses the overload that takes a unit type and a
                    ' unit string. The pressure, flow and enthalpy tolerances below pass only the
                    ' unit string.
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Temperature") & "= " & ToSTR(SolutionData.IsothermalTemperature) & " " & GetCustomDisplayUnit(eUnitTypes.eTEMPERATURE, SolutionData.IsothermalTemperatureUnits.Trim))

            End Select

            ' Every tolerance section uses the same pattern. NO_BALANCE shows the absolute value
            ' with its unit, and RELATIVE shows the relative value. RELATIVE_AND_ABS shows the
            ' absolute value, then a second line starting with "OR". RELATIVE_AND_BALANCE joins
            ' the two lines with "AND" instead.
            Select Case SolutionData.PressureType
                Case ePressureMethod.PRES_NO_BALANCE
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Pressure Tolerance") & "= " & ToSTR(SolutionData.AbsPressure) & " " & GetCustomDisplayUnit(SolutionData.PressureUnits.Trim))

                Case ePressureMethod.PRES_RELATIVE
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Pressure Tolerance") & "= " & ToSTR(SolutionData.RelPressure) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))

                Case ePressureMethod.PRES_RELATIVE_AND_ABS
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Pressure Tolerance") & "= " & ToSTR(SolutionData.AbsPressure) & " " & GetCustomDisplayUnit(SolutionData.PressureUnits.Trim))
                    ' ToUpperAFT upper-cases the localized connective, so the second line reads
                    ' like "OR = 0.001 relative change". It continues the tolerance line above it.
                    .Items.Add(ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Or")) & " = " & ToSTR(SolutionData.RelPressure) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))

                Case ePressureMethod.PRES_RELATIVE_AND_BALANCE
                    ' In this pressure case only, a mass flow tolerance line comes before the
                    ' pressure lines. The flow section below adds its own flow lines separately,
                    ' based on FlowType.
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mass Flow Rate Tolerance") & "= " & ToSTR(SolutionData.AbsFlow) & " " & GetCustomDisplayUnit(SolutionData.FlowUnits.Trim))
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Pressure Tolerance") & "= " & ToSTR(SolutionData.AbsPressure) & " " & GetCustomDisplayUnit(SolutionData.PressureUnits.Trim))
                    .Items.Add(ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "And")) & " = " & ToSTR(SolutionData.RelPressure) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))
            End Select


            ' Flow tolerances use AbsFlow with FlowUnits, or RelFlow, in the same arrangement as
            ' the pressure section.
            Select Case SolutionData.FlowType
                Case eFlowMethod.FLOW_NO_BALANCE
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mass Flow Rate Tolerance") & "= " & ToSTR(SolutionData.AbsFlow) & " " & GetCustomDisplayUnit(SolutionData.FlowUnits.Trim))

                Case eFlowMethod.FLOW_RELATIVE
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mass Flow Rate Tolerance") & "= " & ToSTR(SolutionData.RelFlow) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))

                Case eFlowMethod.FLOW_RELATIVE_AND_ABS
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mass Flow Rate Tolerance") & "= " & ToSTR(SolutionData.AbsFlow) & " " & GetCustomDisplayUnit(SolutionData.FlowUnits.Trim))
                    .Items.Add(ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Or")) & " = " & ToSTR(SolutionData.RelFlow) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))
                Case eFlowMethod.FLOW_RELATIVE_AND_BALANCE
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Mass Flow Rate Tolerance") & "= " & ToSTR(SolutionData.AbsFlow) & " " & GetCustomDisplayUnit(SolutionData.FlowUnits.Trim))
                    .Items.Add(ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "And")) & " = " & ToSTR(SolutionData.RelFlow) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))
            End Select

            ' This note follows the flow tolerance lines. The value is formatted in scientific
            ' notation and passed with the message that contains the xxxx marker. For example,
            ' 0.00005 formats as "5.0E-05".
            If FlowToleranceVal > 0 Then
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Relative flow tolerance lowered to xxxx because relaxation was reduced automatically.", Format(FlowToleranceVal, "0.0#####E+00")))
            End If

            ' Enthalpy tolerances use AbsTemperatureEnthalpy with TemperatureEnthalpyUnits, or
            ' RelTemperatureEnthalpy, with the same four-way choice as above.
            Select Case SolutionData.TemperatureEnthalpyType
                Case eTemperatureEnthalpyEnum.TEMP_ENTHALPY_NO_BALANCE
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Enthalpy Tolerance") & "= " & ToSTR(SolutionData.AbsTemperatureEnthalpy) & " " & GetCustomDisplayUnit(SolutionData.TemperatureEnthalpyUnits.Trim))

                Case eTemperatureEnthalpyEnum.TEMP_ENTHALPY_RELATIVE
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Enthalpy Tolerance") & "= " & ToSTR(SolutionData.RelTemperatureEnthalpy) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))

                Case eTemperatureEnthalpyEnum.TEMP_ENTHALPY_RELATIVE_AND_ABS
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Enthalpy Tolerance") & "= " & ToSTR(SolutionData.AbsTemperatureEnthalpy) & " " & GetCustomDisplayUnit(SolutionData.TemperatureEnthalpyUnits.Trim))
                    .Items.Add(ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Or")) & " = " & ToSTR(SolutionData.RelTemperatureEnthalpy) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))

                Case eTemperatureEnthalpyEnum.TEMP_ENTHALPY_RELATIVE_AND_BALANCE
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Enthalpy Tolerance") & "= " & ToSTR(SolutionData.AbsTemperatureEnthalpy) & " " & GetCustomDisplayUnit(SolutionData.TemperatureEnthalpyUnits.Trim))
                    .Items.Add(ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "And")) & " = " & ToSTR(SolutionData.RelTemperatureEnthalpy) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))
            End Select

            ' Concentration lines appear only when ConcentrationBalance is set. Otherwise
            ' ConcentrationType is ignored entirely. The absolute case uses the typed
            ' eCONCENTRATION unit overload.
            If SolutionData.ConcentrationBalance Then
                Select Case SolutionData.ConcentrationType
                    Case eConcentrationEnum.CONC_NO_BALANCE
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Concentration Tolerance") & "= " & ToSTR(SolutionData.AbsConcentration) & " " & GetCustomDisplayUnit(eUnitTypes.eCONCENTRATION, SolutionData.ConcentrationUnits.Trim))

                    Case eConcentrationEnum.CONC_RELATIVE
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Concentration Tolerance") & "= " & ToSTR(SolutionData.RelConcentration) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))

                    Case eConcentrationEnum.CONC_RELATIVE_AND_ABS
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Concentration Tolerance") & "= " & ToSTR(SolutionData.AbsConcentration) & " " & GetCustomDisplayUnit(eUnitTypes.eCONCENTRATION, SolutionData.ConcentrationUnits.Trim))
                        .Items.Add(ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Or")) & " = " & ToSTR(SolutionData.RelConcentration) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))

                    Case eConcentrationEnum.CONC_RELATIVE_AND_BALANCE
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Concentration Tolerance") & "= " & ToSTR(SolutionData.AbsConcentration) & " " & GetCustomDisplayUnit(eUnitTypes.eCONCENTRATION, SolutionData.ConcentrationUnits.Trim))
                        .Items.Add(ToUpperAFT(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "And")) & " = " & ToSTR(SolutionData.RelConcentration) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "relative change"))
                End Select
            End If

            ' A RelaxationType of 0 means automatic relaxation. All three relaxation lines then
            ' show "(Automatic)" instead of the stored FlowRelaxation, PressureRelaxation and
            ' ResistanceRelaxation values.
            If SolutionData.RelaxationType = 0 Then

                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Flow Relaxation") & "= " & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Automatic") & ")")
                ' In both branches the lowered-relaxation note sits between the flow and pressure
                ' relaxation lines. "0.0####" keeps at least one decimal and at most five. For
                ' example, 0.1 gives "0.1" and 0.123456 gives "0.12346".
                If RelaxVal > 0 Then
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Flow relaxation automatically lowered to xxxx", Format(RelaxVal, "0.0####")))
                End If
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Pressure Relaxation") & "= " & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Automatic") & ")")
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Resistance Relaxation") & "= " & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Automatic") & ")")
            Else
                ' With manual relaxation, the three stored relaxation factors are printed as they
                ' are.
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Flow Relaxation") & "= " & ToSTR(SolutionData.FlowRelaxation))
                If RelaxVal > 0 Then
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Flow relaxation automatically lowered to xxxx", Format(RelaxVal, "0.0####")))
                End If
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Pressure Relaxation") & "= " & ToSTR(SolutionData.PressureRelaxation))
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Resistance Relaxation") & "= " & ToSTR(SolutionData.ResistanceRelaxation))
            End If
            ' Only disabled global balances are reported. An enabled mass or energy balance adds
            ' no line.
            If SolutionData.FlowBalance = False Then .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Global Mass Balance Disabled"))
            If SolutionData.EnergyBalance = False Then .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Global Energy Balance Disabled"))
            ' Limits are listed only when their unit string passes UnitsExist. Each limit must
            ' also be greater than zero, so a zero or negative value counts as unset and is
            ' hidden. The max and min limits share one unit string.
            If UnitsExist(SolutionData.MaxMinTemperatureLimitUnits) Then
                If SolutionData.MaxTemperatureLimit > 0.0 Then .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Maximum Temperature Limit") & "= " & ToSTR(SolutionData.MaxTemperatureLimit) & " " & GetCustomDisplayUnit(7, SolutionData.MaxMinTemperatureLimitUnits))
                If SolutionData.MinTemperatureLimit > 0.0 Then .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Minimum Temperature Limit") & "= " & ToSTR(SolutionData.MinTemperatureLimit) & " " & GetCustomDisplayUnit(7, SolutionData.MaxMinTemperatureLimitUnits))
            End If
            If UnitsExist(SolutionData.MaxMinPressureLimitUnits) Then
                ' Pressure limits use the single-argument GetCustomDisplayUnit overload, unlike
                ' the temperature limits above.
                If SolutionData.MaxPressureLimit > 0.0 Then .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Maximum Pressure Limit") & "= " & ToSTR(SolutionData.MaxPressureLimit) & " " & GetCustomDisplayUnit(SolutionData.MaxMinPressureLimitUnits))
                If SolutionData.MinPressureLimit > 0.0 Then .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Minimum Pressure Limit") & "= " & ToSTR(SolutionData.MinPressureLimit) & " " & GetCustomDisplayUnit(SolutionData.MaxMinPressureLimitUnits))
            End If
        End With
    End Sub


#End Region

End Module
