#Region "Imports"
Imports Arrow.GlobalDeclarations
#End Region

Partial Friend Class HeatExchanger

    ''' <summary>
    ''' Only LossType 1 copies the value. Any other loss type leaves mvarSolverLossValue as it was.
    ''' </summary>
    Public Sub SetSolverLossValue(ByRef NewValue As Double)

        Select Case LossType
            'no need to transfer for the equation type of loss
            Case 1
                mvarSolverLossValue = NewValue
        End Select

    End Sub

    ''' <summary>
    ''' Writes one solver field selected by GSCParameter, using the same numbering as
    ''' GetSolverValueInUserUnits. Parameters outside 0 to 8 change nothing.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0.0!)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then

            Select Case GSCParameter
                Case 0
                    mvarSolverLossValue = ValueToSet
                Case 1
                    HeatRateSolver = ValueToSet
                Case 2
                    DischargeTemperatureSolver = ValueToSet
                Case 3
                    TemperatureRiseSolver = ValueToSet
                Case 4
                    EnthalpyRiseSolver = ValueToSet
                Case 5
                    SecondAreaSolver = ValueToSet
                Case 6
                    SecondConvCoefficientSolver = ValueToSet
                Case 7
                    SecondFlowRateSolver = ValueToSet
                Case 8
                    SecondInletTempSolver = ValueToSet
            End Select
        End If

    End Sub

    Public Sub TransientUpdate()

    End Sub

    ''' <summary>
    ''' ReturnUnits is cleared first, so callers never see stale units. For a type other than GSC,
    ''' or a parameter outside 0 to 8, the function returns 0 and ReturnUnits stays empty.
    ''' SolverValue receives the raw value in solver units.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0.0!) As Single

        ReturnUnits = ""

        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeGSC

                Select Case GSCParameter
                    Case 0
                        SolverValue = mvarSolverLossValue 'Won't need this for simple Loss Fixed equation
                        GetSolverValueInUserUnits = mvarSolverLossValue 'Won't need this for simple Loss Fixed equation
                        ' The loss value has no units and is returned unconverted.
                        ReturnUnits = "None"
                    Case 1
                        SolverValue = HeatRateSolver
                        GetSolverValueInUserUnits = HeatRateSolver * Convert_From_Btu_p_s(HeatRateUnits)
                        ReturnUnits = HeatRateUnits
                    Case 2
                        SolverValue = DischargeTemperatureSolver
                        GetSolverValueInUserUnits = (ConvertTemperature(DischargeTemperatureSolver, TemperatureUnitsEnum.Deg_R, HeatRateUnits))
                        ReturnUnits = HeatRateUnits
                    Case 3
                        SolverValue = TemperatureRiseSolver
                        ' A temperature rise is a difference, so it is scaled only, with no
                        ' offset. 18 delta R is 10 delta K.
                        GetSolverValueInUserUnits = TemperatureRiseSolver * Convert_From_DeltaRankine(HeatRateUnits)
                        ReturnUnits = HeatRateUnits
                    Case 4
                        SolverValue = EnthalpyRiseSolver
                        GetSolverValueInUserUnits = EnthalpyRiseSolver * Convert_From_Btu_p_lbm(HeatRateUnits)
                        ReturnUnits = HeatRateUnits
                    Case 5
                        SolverValue = SecondAreaSolver
                        GetSolverValueInUserUnits = SecondAreaSolver * Convert_From_Feet_Squared(SecondAreaUnits)
                        ReturnUnits = SecondAreaUnits
                    Case 6
                        SolverValue = SecondConvCoefficientSolver
                        GetSolverValueInUserUnits = SecondConvCoefficientSolver * Convert_From_Btu_p_hr_ft2_R(SecondConvCoefficientUnits)
                        ReturnUnits = SecondConvCoefficientUnits
                    Case 7
                        SolverValue = SecondFlowRateSolver
                        GetSolverValueInUserUnits = SecondFlowRateSolver * Convert_from_lbm_s(SecondFlowRateUnits)
                        ReturnUnits = SecondFlowRateUnits
                    Case 8
                        SolverValue = SecondInletTempSolver
                        GetSolverValueInUserUnits = (ConvertTemperature(SecondInletTempSolver, TemperatureUnitsEnum.Deg_R, SecondInletTempUnits))
                        ReturnUnits = SecondInletTempUnits
                End Select

        End Select

    End Function

    ''' <summary>
    ''' Every solver field is zeroed first, so a HexType branch that does not set a field leaves 0
    ''' rather than a value from an earlier run.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

        'Heat Exchanger equations assume that Heat Rates are positive values for heat adding and negative for removal of heat
        HeatRateSolver = 0.0#
        SecondAreaSolver = 0.0#
        SecondConvCoefficientSolver = 0.0#
        SecondFlowRateSolver = 0.0#
        SecondInletTempSolver = 0.0#
        DischargeTemperatureSolver = 0.0#
        TemperatureRiseSolver = 0.0#
        EnthalpyRiseSolver = 0.0#
        SecondSpecificHeatSolver = 0.0#
        ReynoldsNumber_Ref = 0.0#

        'Set up the densities for the junction
        If ParentJctIndex > 0 Then
            With JctObj(ParentJctIndex)
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        ' A reference density of -1 flags that no density correction is applied.
                        .CurveRefDensitySolver = -1.0!
                    Case refdensityEnum.WaterAtSTP
                        .CurveRefDensitySolver = 62.375!
                    Case refdensityEnum.UserSpecified
                        ' Without known units, the value cannot be converted, so the code falls
                        ' back to the no-correction flag.
                        If UnitsExist(RefDensityUserUnits) Then
                            .CurveRefDensitySolver = RefDensityUserValue * Convert_To_lbm_ft3(RefDensityUserUnits)
                        Else
                            .CurveRefDensitySolver = -1.0! 'Flag that we are not using ref densities.
                        End If
                End Select
            End With
        End If

        Select Case HexType
            Case 0 'Heat Exchanger Function Based on Heat Rate
                HeatRateSolver = HeatRate * Convert_To_Btu_p_s(HeatRateUnits)
                HexHeatRate = HeatRateSolver
                HeatRateSteady = HeatRateSolver

            Case 1 To 6 'Heat Exchanger Function Based on Area and film coeff and T
                SecondAreaSolver = SecondArea * Convert_To_Feet_Squared(SecondAreaUnits)
                HexArea = SecondAreaSolver
                Select Case OverallUCalculationMode
                    Case OverallUMode.Constant
                        SecondConvCoefficientSolver = SecondConvCoefficient * Convert_To_Btu_p_hr_ft2_R(SecondConvCoefficientUnits)
                        HexU = SecondConvCoefficientSolver
                    ' Nothing is set here, and HexU keeps its previous value.
                    Case OverallUMode.VaryWithFlow 'obsolete calculation mode, but retained
                        'Must interpolate from a table in the Init subroutine of the hexConditionEnum
                    Case OverallUMode.Estimated
                        MetalConductivitySolver = MetalConductivity * Convert_To_Btu_p_hr_ft_R(MetalConductivityUnits)
                        MetalThicknessSolver = MetalThickness * Convert_To_Feet(MetalThicknessUnits)
                        ConvectionCoeff_RefSolver = ConvectionCoeff_Ref * Convert_To_Btu_p_hr_ft2_R(ConvectionCoeffUnits_Ref)
                        MassFlow_RefSolver = MassFlow_Ref * Convert_To_lbm_s(MassFlowUnits_Ref)
                        DynamicViscosity_RefSolver = DynamicViscosity_Ref * Convert_To_lbm_p_sec_ft(DynamicViscosityUnits_Ref)
                        ' Uses the reduced solver inner diameter of the first pipe on the parent
                        ' junction as the reference diameter.
                        Dim ParentPipeD As Single = PipeObj(JctObj(ParentJctIndex).PipeIndex(1)).IDFeet(diaChangeEnum.diaSolverReduced)
                        ' Reynolds number from mass flow: Re = 4·m/(π·D·μ), which follows from
                        ' ρVD/μ with m = ρ·V·π·D²/4. With lbm/s, lbm/(ft·s) and ft the units
                        ' cancel. Example: 1 lbm/s, μ = 0.001 lbm/(ft·s) and D = 0.5 ft give 1000
                        ' × 4 / 1.571 ≈ 2546.
                        ReynoldsNumber_Ref = (MassFlow_RefSolver / DynamicViscosity_RefSolver) * 4.0# / (Math.PI * ParentPipeD)
                End Select
                ' When linked, the secondary flow, inlet temperature and specific heat solver
                ' fields keep the zeros set above.
                If LinkThermalToHexNumber <= 0 Then 'Only set up secondary flow information if it is not linked to another flow.
                    SecondFlowRateSolver = SecondFlowRate * Convert_To_lbm_s(SecondFlowRateUnits)
                    'Set the steady values
                    SecondFlowRateSteady = SecondFlowRateSolver
                    ' Absolute temperatures go through ConvertTemperature because scales such as
                    ' Fahrenheit and Celsius need an offset, not just a factor.
                    SecondInletTempSolver = ConvertTemperature(SecondInletTemp, SecondInletTempUnits, "Deg. R")
                    'Set the steady values
                    SecondInletTempSteady = SecondInletTempSolver
                    SecondSpecificHeatSolver = SecondSpecificHeat * Convert_To_Btu_p_lbm_R(SecondSpecificHeatUnits)
                    ' Secondary capacity rate C = m·cp in Btu/(s·R). Example: 2 lbm/s × 0.5
                    ' Btu/(lbm·R) = 1 Btu/(s·R).
                    HexCSecond = SecondFlowRateSolver * SecondSpecificHeatSolver
                    HexInletTemp = SecondInletTempSolver
                    If OverallUCalculationMode = OverallUMode.Estimated Then
                        SecondConvectionCoeffSolver = SecondConvectionCoefficient * Convert_To_Btu_p_hr_ft2_R(SecondConvectionCoefficientUnits)
                    End If
                End If

                '4-19-12 The following function will need work.
            Case 7, 8
                ' For these types the HeatRate field holds the discharge temperature, in
                ' HeatRateUnits.
                DischargeTemperatureSolver = ConvertTemperature(HeatRate, HeatRateUnits, "Deg. R") 'Heat Rate originally set; copy it here anyway!
                DischargeTemperatureR = DischargeTemperatureSolver
                'Set the steady values
                DischargeTemperatureSteady = DischargeTemperatureSolver

            Case 10
                ' Scale factor only, no offset, because the value is a temperature difference.
                TemperatureRiseSolver = HeatRate * GetConversionFactor(26, HeatRateUnits, "Deg. R")
                TemperatureRiseR = TemperatureRiseSolver
                'Set the steady values
                TemperatureRiseSteady = TemperatureRiseSolver

            Case 11
                EnthalpyRiseSolver = HeatRate * Convert_To_Btu_p_lbm(HeatRateUnits)
                EnthalpyRise = EnthalpyRiseSolver
                'Set the steady values
                EnthalpyRiseSteady = EnthalpyRiseSolver


        End Select

        'Parametric - no need to update linkToHex here since the RunDiffGeom routine will always update the linkToHexSolver
        PrimaryLink = False
        If LinkThermalToHexNumber > 0 Then
            'set up thermal link
            ConnectThermalLink()
            ' Only the side whose parent junction index is below LinkThermalToHexIndex is marked
            ' primary.
            If ParentJctIndex < LinkThermalToHexIndex Then PrimaryLink = True
        End If

        ' Runs after the HexType branch and only has an effect for LossType 1.
        SetSolverLossValue(LossValueUser)

        ' Any special condition of 1 or more disables the transient. Otherwise a transient exists
        ' only if column 1 or column 2 of the first transient set varies.
        If TransientSpecialCondition >= 1 Then
            TransientExists = False
        Else
            TransientExists = (mvarTransientData(0).YDataVaries(1) OrElse mvarTransientData(0).YDataVaries(2))
        End If

    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub

    ''' <summary>
    ''' Returns True without checking when transient features are hidden, the analysis is steady, a
    ''' special condition is set on this exchanger, or the first transient has no points. In those
    ''' cases ErrorMessage is left untouched. Otherwise every mismatch is collected so the user sees
    ''' all of them at once, not just the first.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean

        '12/08/17 - New alert when steady-state (TDF or RTS) and transient data (no data on 1st transient) does not match

        If Not ShowTransientFeatures() OrElse FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then Return True

        ErrorMessage = ""

        Dim err As New List(Of String)()

        ' Only the first transient set decides whether any check runs.
        Dim HasHexTransientData_s1 As Boolean = (TransientData(0).NumDataPoints > 0)
        If TransientSpecialCondition <> 0 Then
            'no check here
            Return True
        Else
            If HasHexTransientData_s1 = False Then Return True
        End If

        'if we reach here we know we have at least some transient data with special condition set to "None" (0)

        Dim HexPctDependentValues As Boolean = (PctDependentValues = 1)

        'Now set parameters for error message
        Dim ThermalSteadyValue As Single
        Dim ThermalSteadyUnits As String
        Dim ThermalValueName As String
        Dim InletTempSteadyValue As Single
        Dim InletTempSteadyUnits As String
        Dim InletTempValueName As String
        Dim WithInletTemp As Boolean
        Select Case HexType
            ' These types all keep their control value (heat rate, discharge temperature, rise or
            ' enthalpy rise) in the HeatRate field. They have no secondary inlet temperature to
            ' check. Other HexType values leave names and steady values unset.
            Case 0, 7, 8, 10, 11
                ThermalSteadyValue = HeatRate
                ThermalSteadyUnits = HeatRateUnits
                ThermalValueName = "thermal control value"
                WithInletTemp = False
                '(we will ignore inlet diff geom temp spec in this case, since it is not included in transient and
                '   with thermal control at the HE, all other flow is diff geom driven...could we delay analysis waiting
                '   on diff geom in this case?)
            Case 1, 2, 3, 4, 5, 6
                ThermalSteadyValue = SecondFlowRate
                ThermalSteadyUnits = SecondFlowRateUnits
                ThermalValueName = "secondary flow"
                InletTempSteadyValue = SecondInletTemp
                InletTempSteadyUnits = SecondInletTempUnits
                InletTempValueName = "secondary temperature"
                WithInletTemp = True
        End Select

        Dim ThermalUnitsInData As String = TransientData(0).YUnits(1)
        Dim InletTempUnitsInData As String = TransientData(0).YUnits(2)

        'get time value
        Dim ReadTime As Boolean = (Me.AbsoluteTime = 2) Or (Me.AbsoluteTime = 3)
        Dim TimeValue As Single
        Dim TimeUnits As String = ParameterData.PreferredUnits(24)
        Dim InitialTimeNote As String
        ' With AbsoluteTime 0 the check happens at the simulation start time, in preferred time
        ' units. All other modes check at time 0.
        If Me.AbsoluteTime = 0 Then
            TimeValue = TransientControl.StartTimeSeconds * Units_Mod.Convert_From_seconds(TimeUnits)
        Else
            TimeValue = 0
        End If
        ' The note is added only when the first data point is not at the check time. Otherwise
        ' InitialTimeNote stays Nothing, which concatenates as an empty string.
        If Not NearRealNumbers(TransientData(0).XValue(1), TimeValue) Then
            InitialTimeNote = " Note: Initial value was determined by extrapolation to " & TimeValue.ToString & " " & TimeUnits
            If AbsoluteTime = 0 Then
                InitialTimeNote &= " (Simulation Start Time)."
            Else
                InitialTimeNote &= "."
            End If
        End If

        'ready to make specific checks
        Dim SpecCheckIndex As Integer = 1 'use first index
        Dim TherFirstDataValue As Single = TransientData(0).YValue(SpecCheckIndex, 1)
        ' The interpolated value at the check time is what gets compared with the steady value.
        ' The first and last points are used only for the repeat checks.
        Dim TherInterpData As Single = TransientData(0).GetInterpolatedValue(TimeValue, 1)
        Dim TherLastDataValue As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 1)
        Dim InletTempFirstDataValue As Single = TransientData(0).YValue(SpecCheckIndex, 2)
        Dim InletTempInterpData As Single = TransientData(0).GetInterpolatedValue(TimeValue, 2)
        Dim InletTempLastDataValue As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 2)

        Dim Ther2FirstDataValue As Single = TransientData(1).YValue(SpecCheckIndex, 1)
        Dim Ther2InterpData As Single = TransientData(1).GetInterpolatedValue(TimeValue, 1)
        Dim Ther2LastDataValue As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 1)
        Dim InletTemp2FirstDataValue As Single = TransientData(1).YValue(SpecCheckIndex, 2)
        Dim InletTemp2InterpData As Single = TransientData(1).GetInterpolatedValue(TimeValue, 2)
        Dim InletTemp2LastDataValue As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 2)

        'check value against steady-state only if TDF that applies for their entire interval
        '   (for RTS and TDF that varies with time, we will check in FirstDataValueWithinSteadyFlowPeriod function!)

        'OK, now check: if TDF, then values must equal 100% at all times
        'if not TDF, then initial transient value must equal initial steady state value whenever that steady state value applies
        'In addition, if RELL or GIVE FLOW and not TDF, then initial transient value must equal initial steady state value
        'When steady flow value == 0:
        If ParentObj.SpecialCondition = 1 Then
            If HexPctDependentValues = True Then
                err.Add("The transient is specified as Relative to Steady-State, and the special condition is set to Flow Off. This combination is not meaningful and is not allowed.")
            Else
                'When steady flow >0 and the time value is before the flow starts in the steady case, then check that all transient values are 0
                If Not TherInterpData = 0 Then
                    err.Add("The special condition is set to Flow Off, but the initial transient " & ThermalValueName & " (" & FormatStandard(TherInterpData, True) & " " & ThermalUnitsInData & ") is not zero." & InitialTimeNote)
                End If
                If WithInletTemp = True AndAlso Not NearRealNumbers(InletTempInterpData, InletTempSteadyValue) Then 'just a flag for this particular case. THIS IS PROBABLY STILL ALLOWED, BUT I DON"T THINK THEY SHOULD HAVE TO SPECIFY IT.
                    err.Add("The initial transient " & InletTempValueName & " (" & FormatStandard(InletTempInterpData, True) & " " & InletTempUnitsInData & ") must equal the steady " & InletTempValueName & " (" & FormatStandard(InletTempSteadyValue, True) & " " & InletTempSteadyUnits & ")." & InitialTimeNote)
                End If
            End If
        Else
            If HexPctDependentValues = True Then
                'both must be 100% at start time for all time slices
                If Not TherInterpData = 100 Then
                    err.Add("The transient is specified as Relative to Steady-State, so the initial transient " & ThermalValueName & " (" & FormatStandard(TherInterpData, True) & "%) must equal 100%." & InitialTimeNote)
                End If
                If WithInletTemp = True AndAlso Not InletTempInterpData = 100 Then
                    err.Add("The transient is specified as Relative to Steady-State, so the initial transient " & InletTempValueName & " (" & FormatStandard(InletTempInterpData, True) & "%) must equal 100%." & InitialTimeNote)
                End If
            Else
                ' Values are compared in the units the user typed, with no conversion. A value
                ' that matches only after conversion is therefore still reported, and the units
                ' check below explains why.
                If Not NearRealNumbers(TherInterpData, ThermalSteadyValue) Then
                    err.Add("The initial transient " & ThermalValueName & " (" & FormatStandard(TherInterpData, True) & " " & ThermalUnitsInData & ") must equal the steady " & ThermalValueName & " (" & FormatStandard(ThermalSteadyValue, True) & " " & ThermalSteadyUnits & ")." & InitialTimeNote)
                End If
                If WithInletTemp = True AndAlso Not NearRealNumbers(InletTempInterpData, InletTempSteadyValue) Then
                    err.Add("The initial transient " & InletTempValueName & " (" & FormatStandard(InletTempInterpData, True) & " " & InletTempUnitsInData & ") must equal the steady " & InletTempValueName & " (" & FormatStandard(InletTempSteadyValue, True) & " " & InletTempSteadyUnits & ")." & InitialTimeNote)
                End If
            End If
        End If

        'if TDF, all is fine. TDF agnostic about units per guidance sent out at time of new RELL functionality
        If HexPctDependentValues = False Then
            'check units 
            If ThermalSteadyUnits <> ThermalUnitsInData Then
                err.Add("The transient " & ThermalValueName & " units (" & ThermalUnitsInData & ") are not the same as the steady " & ThermalValueName & " units (" & ThermalSteadyUnits & ").")
            End If
            If WithInletTemp = True Then
                If InletTempSteadyUnits <> InletTempUnitsInData Then
                    'The transient units shown here are the InletTemp*Data*Units.
                    err.Add("The transient " & InletTempValueName & " units (" & InletTempUnitsInData & ") are not the same as the steady " & InletTempValueName & " units (" & InletTempSteadyUnits & ").")
                End If
            End If
        End If
        'Same for relative to steady state values, check that the repeated values are the same if they are repeated
        If RepeatTransient(0) Then
            'check values 
            If Not NearRealNumbers(TherFirstDataValue, TherLastDataValue) Then
                err.Add("The first transient is set to repeat. The first " & ThermalValueName & " value (" & FormatStandard(TherFirstDataValue, True) & " " & ThermalUnitsInData _
                         & ") must equal the final " & ThermalValueName & " value (" & FormatStandard(TherLastDataValue, True) & " " & ThermalUnitsInData & ").")
            End If
            If WithInletTemp = True Then
                If Not NearRealNumbers(InletTempFirstDataValue, InletTempLastDataValue) Then
                    err.Add("The first transient is set to repeat. The first " & InletTempValueName & " value (" & FormatStandard(InletTempFirstDataValue, True) & " " & InletTempUnitsInData _
                         & ") must equal the final " & InletTempValueName & " value (" & FormatStandard(InletTempLastDataValue, True) & " " & InletTempUnitsInData & ").")
                End If
            End If
        End If
        'Same for Time value and time units if it's an independent variable
        If ReadTime AndAlso RepeatTransient(1) Then 'Or we could check the units? If there is an issue, would the first time unit value be different?
            'check values 
            If Not NearRealNumbers(Ther2FirstDataValue, Ther2LastDataValue) Then
                err.Add("The second transient is set to repeat. The first " & ThermalValueName & " value (" & FormatStandard(Ther2FirstDataValue, True) & " " & ThermalUnitsInData _
                         & ") must equal the final " & ThermalValueName & " value (" & FormatStandard(Ther2LastDataValue, True) & " " & ThermalUnitsInData & ").")
            End If
            If WithInletTemp = True Then
                If Not NearRealNumbers(InletTemp2FirstDataValue, InletTemp2LastDataValue) Then
                    err.Add("The second transient is set to repeat. The first " & InletTempValueName & " value (" & FormatStandard(InletTemp2FirstDataValue, True) & " " & InletTempUnitsInData _
                         & ") must equal the final " & InletTempValueName & " value (" & FormatStandard(InletTemp2LastDataValue, True) & " " & InletTempUnitsInData & ").")
                End If
            End If
        End If

        'report results
        If err.Count = 0 Then
            Return True
        Else
            ' ReturnIssuesOnly drops the heading and the closing question, leaving only the list
            ' of issues.
            If ReturnIssuesOnly = False Then ErrorMessage = "Transient input has one or more inconsistencies:" & vbCrLf
            ErrorMessage &= vbCrLf
            For Each errmsg In err
                ' Each issue goes on its own bulleted line.
                ErrorMessage &= Chr(149) & " " & errmsg & vbCrLf
            Next
            If ReturnIssuesOnly = False Then ErrorMessage &= vbCrLf & "The transient cannot run until these problems are addressed." & vbCrLf & "Would you like to return to the property window?"

            Return False
        End If

    End Function

    ''' <summary>
    ''' With ResetFlag False, the current user value is saved and then replaced by the solver value
    ''' in user units. With ResetFlag True, the saved value is put back. A reset before any
    ''' non-reset call restores whatever the stored field already held. Parameters 2, 3 and 4 have
    ''' no user field here and change nothing.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0
                    If ResetFlag = False Then
                        mvarStoredLossValueUser = LossValueUser
                        LossValueUser = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        LossValueUser = mvarStoredLossValueUser
                    End If
                Case 1
                    If ResetFlag = False Then
                        mvarStoredHeatRate = HeatRate
                        HeatRate = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        HeatRate = mvarStoredHeatRate
                    End If
                Case 5
                    If ResetFlag = False Then
                        mvarStoredSecondArea = SecondArea
                        SecondArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        SecondArea = mvarStoredSecondArea
                    End If
                Case 6
                    If ResetFlag = False Then
                        mvarStoredSecondConvCoefficient = SecondConvCoefficient
                        SecondConvCoefficient = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        SecondConvCoefficient = mvarStoredSecondConvCoefficient
                    End If
                Case 7
                    If ResetFlag = False Then
                        mvarStoredSecondFlowRate = SecondFlowRate
                        SecondFlowRate = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        SecondFlowRate = mvarStoredSecondFlowRate
                    End If
                Case 8
                    If ResetFlag = False Then
                        mvarStoredSecondInletTemp = SecondInletTemp
                        SecondInletTemp = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        SecondInletTemp = mvarStoredSecondInletTemp
                    End If
            End Select
        End If

    End Sub

End Class
