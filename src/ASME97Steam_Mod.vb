' Computes steam and water properties with a region-based formulation. Pressure, temperature and
' density are scaled to dimensionless pi, tau and delta, and sums of coefficient times powered
' terms give the Gibbs function (regions 1, 2 and 5) or the Helmholtz function (region 3), with
' their derivatives. Each property routine calls SetRegionInterpValues to load the region's terms
' into the shared arrays before calling those sums, so call order matters: every sum reads
' whatever terms were loaded last. GetASME97PropertyResults turns the dimensionless results into
' physical units with Rgas and T, and the two-phase region 4 blends liquid and vapor values by
' quality. CalcSteamCalcTempLimits separately gives allowed temperature bounds in psia and degrees
' Rankine.
Option Strict Off
Option Explicit On

Partial Module ASME97Steam_Mod

    ''' <summary>
    ''' Shared term table for the region in use: NumInterpValues terms, each with coefficient
    ''' SmallN(i) and integer exponents CapI(i) and CapJ(i). Every sum in this file runs i from 1,
    ''' so index 0 is never read.
    ''' </summary>
    Private NumInterpValues As Integer
    Private CapI() As Integer
    Private CapJ() As Integer
    Private SmallN() As Double
    ''' <summary>
    ''' Ideal-gas terms read only by the region 2 and 5 branches of GetGamma: coefficient
    ''' SmallNIdeal(i) times tau raised to CapJIdeal(i).
    ''' </summary>
    Private NumInterpValuesIdeal As Integer
    Private CapJIdeal() As Integer
    Private SmallNIdeal() As Double
    Private CurrentInterpValRegion As Integer

    ''' <summary>
    ''' A second term table with the same layout, plus CapIreal_bw for exponents held as Double
    ''' rather than Integer; the sums in this file read only the table above.
    ''' </summary>
    Private NumBackwardEqConstantValues As Integer
    Private CapI_bw() As Integer
    Private CapJ_bw() As Integer
    Private SmallN_bw() As Double
    Private CapIreal_bw() As Double

    'Define some variables for the Steam Calpes
    Const TC = 647.096 'Temperature K
    ''' <summary>
    ''' Dc equals DStar3, so region 3 delta is density divided by 322 kg/m^3.
    ''' </summary>
    Const Dc = 322.0 ' Density  kg/(m^3)
    Const T5max = TMAX + 1200 'Maximum Region 5 Temperature, K
    Const PMAX = 100.0 ' Maximum Pressure, MPa
    ''' <summary>
    ''' J/g-K is the same as kJ/kg-K, so R*T is in kJ/kg; this is why results below multiply by Rgas
    ''' and T and divide by 1000 to reach MPa and m^3/kg.
    ''' </summary>
    Const Rgas = 0.461526 ' J/g-K

    Dim ErrorFlag As Boolean
    Dim ErrorNumber As Integer

    ''  Parameters for Region 2b-2c boundary

    '  Parameters for Region 2a-2b boundary

    'Parameters for Region 3a-3b boundary
    Const SmallN3a3b_4 = 0.0000875131686009950

    'scaled pressure, temperature, enthalpy and entropy
    'Region1
    ''' <summary>
    ''' Region 1 uses pi = P/16.53 and tau = 1386/T. For example, 3 MPa and 300 K give pi = 0.1815
    ''' and tau = 4.62.
    ''' </summary>
    Const TStar1 = 1386 'K
    'Region1 and 2
    Const PStar1_BWPH = 1.0 ' MPa, used back wards, scaling factor  /NIST/
    ''' <summary>
    ''' Backward-equation scales of 1.0 leave pressure and temperature unchanged, so the reduced
    ''' value equals the value in MPa or K.
    ''' </summary>
    Const TStar1_BWPH = 1.0 'K
    Const HStar1_BWPH = 2500 'kJ/kg
    Const PStar1_BWPS = 1.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar1_BWPS = 1.0 'K
    Const SStar1_BWPS = 1.0 'kJ/kg*C
    'Region 2
    Const PStar2 = 1.0 ' MPa
    ''' <summary>
    ''' Region 2 uses pi = P/1 MPa and tau = 540/T; for example, 500 K gives tau = 1.08.
    ''' </summary>
    Const TStar2 = 540 'K
    Const PStar2_BWPH = 1.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar2_BWPH = 1.0 'K
    Const HStar2_BWPH = 2000 'kJ/kg
    Const PStar2_BWPS2a = 1.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar2_BWPS2a = 1.0 'K
    Const SStar2_BWPS2a = 2.0 'kJ/kg*C
    Const PStar2_BWPS2b = 1.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar2_BWPS2b = 1.0 'K
    Const PStar2_BWPS2c = 1.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar2_BWPS2c = 1.0 'K
    'Region 3
    'backwards equations scaling factors are taken from table 16 of revised supplimentary release
    'Region3a from the back wards equartions, adjusted temperature for table, backwards equations
    Const PStar1_BWHS = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    'Region3b from the back wards equartions, table backwards equations
    Const PStar2_BWHS2a = 4.0 ' MPa, used back wards, scaling factor  /NIST/
    Const PStar2_BWHS2b = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const PStar2_BWHS2c = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    'Region 4 and 3
    'Region 3 updated to equation from table 20 of Supplimentary release
    'Region 4 is from NIST backwards equations (table 35 of ASME)
    'Region3a
    Const HStar3_BWHS3a = 2300.0 'kJ/kg
    Const SStar3_BWHS3a = 4.4 'kJ/kg*C
    'Region3b
    Const HStar3_BWHS3b = 2800.0 'kJ/kg
    Const SStar3_BWHS3b = 5.3 'kJ/kg*C
    'Region 3
    'backwards equations scaling factors are taken from table 22 of revised supplimentary release
    Const PStar3_BWPHa = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar3_BWPHa = 760.0 'K
    Const HStar3_BWPHa = 2300.0 'kJ/kg
    Const PStar3_BWPHb = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar3_BWPHb = 860.0 'K
    Const HStar3_BWPHb = 2800.0 'kJ/kg
    Const PStar3_BWVPHa = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const VStar3_BWVPHa = 0.0028 'cubic m/kg
    Const HStar3_BWVPHa = 2100.0 'kJ/kg
    Const PStar3_BWVPHb = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const VStar3_BWVPHb = 0.0088 'cubic m/kg
    Const HStar3_BWVPHb = 2800.0 'kJ/kg
    Const PStar3_BWPS3a = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar3_BWPS3a = 760.0 'K
    Const SStar3_BWPS3a = 4.4 'kJ/kg*C
    Const PStar3_BWPS3b = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const TStar3_BWPS3b = 860.0 'K
    Const SStar3_BWPS3b = 5.3 'kJ/kg*C
    Const PStar3_BWVPSa = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const VStar3_BWVPSa = 0.0028 'cubic m/kg
    Const SStar3_BWVPSa = 4.4 'kJ/kg*C
    Const PStar3_BWVPSb = 100.0 ' MPa, used back wards, scaling factor  /NIST/
    Const VStar3_BWVPSb = 0.0088 'cubic m/kg
    Const SStar3_BWVPSb = 5.3 'kJ/kg*C
    ''' <summary>
    ''' Region 3 reduces with the critical values: tau = 647.096/T and delta = rho/322, so 322
    ''' kg/m^3 at 647.096 K gives tau = delta = 1.
    ''' </summary>
    Const TStar3 = 647.096 'K
    Const DStar3 = 322.0 'kg/cubic m
    ' Region 5
    Const PStar5 = 1.0 ' MPa,  scaling factor

    ''' <summary>
    ''' Gives the allowed temperature band for a pressure in psia and a phase, with both bounds in
    ''' degrees Rankine; FluidPhase 0 is liquid and any other value is treated as steam. Results are
    ''' stored as Single, so they carry less precision than the Double inputs.
    ''' </summary>
    Friend Sub CalcSteamCalcTempLimits(ByRef FluidPhase As Integer, ByRef DPressure As Double,
            ByRef LocalMaxTemperature As Single, ByRef LocalMinTemperature As Single)

        ' This subroutine will calculate the Maximum and Minimum temperatures allowed for a given pressure and phase
        Dim PressureCP As Double = ConvertPressure(22.064, "MPa", "psia", -1)
        Dim PressureAsked As Double
        Dim TMax5 As Double = ConvertTemperature(1073.15, "deg. K", "deg. R")
        Dim TMax1 As Double = ConvertTemperature(2273.15, "deg. K", "deg. R")
        Dim PressureRegion3 As Double = ConvertPressure(10, "MPa", "psia", -1)

        ' The liquid floor is 491.67 R, which is 273.15 K. At or above critical pressure the
        ' ceiling is 1073.15 K in Rankine; below it, the ceiling is the saturation temperature at
        ' DPressure.
        If FluidPhase = 0 Then ' saturated liquid
            LocalMinTemperature = 491.67
            If DPressure >= PressureCP Then
                LocalMaxTemperature = TMax5
            Else
                LocalMaxTemperature = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcSaturatedLiquid, stmcalcPropEnum.stmcalcTemperature, DPressure, 0, FluidPhase, False, 1)
            End If
        Else 'Is Steam
            ' Supercritical steam is bounded below by the region 2-3 boundary temperature.
            ' GetT23Boundary is given the pressure in MPa and its result is treated as kelvin,
            ' hence the two conversions.
            If DPressure >= ConvertPressure(22.064, "MPa", "psia", -1) Then  ' is on suppercritical
                PressureAsked = ConvertPressure(DPressure, "psia", "MPa", -1)
                LocalMinTemperature = GetT23Boundary(PressureAsked)
                LocalMinTemperature = ConvertTemperature(LocalMinTemperature, "deg. K", "deg. R")
            Else
                ' Below critical pressure, the lowest steam temperature is the saturation
                ' temperature at DPressure.
                LocalMinTemperature = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcSaturatedVapor, stmcalcPropEnum.stmcalcTemperature, DPressure, 0, FluidPhase, False, 1)
            End If
            ' Above 10 MPa the ceiling is 1073.15 K; at or below 10 MPa the higher 2273.15 K is
            ' allowed, both converted to Rankine.
            If DPressure > PressureRegion3 Then
                LocalMaxTemperature = TMax5
            Else
                LocalMaxTemperature = TMax1
            End If

        End If

    End Sub

    ''' <summary>
    ''' Dimensionless Gibbs free energy gamma for regions 1, 2 and 5, summed from the loaded term
    ''' table; any other region returns 0. The Static variables key a one-entry cache on region, pi
    ''' and tau only, so a repeat call with the same three values returns the stored gamma without
    ''' reading the arrays.
    ''' </summary>
    Private Function GetGamma(ByRef CurrentRegion As Integer, ByRef PiVal As Double, ByRef TauVal As Double) As Double
        Static LastRegion As Integer
        Static LastPi As Double
        Static LastTau As Double
        Static LastGamma As Double
        Dim GammaVal As Double

        If CurrentRegion = LastRegion And PiVal = LastPi And TauVal = LastTau Then
            GetGamma = LastGamma
        Else
            Dim GammaIdeal, GammaResidual As Double
            Dim i As Integer
            Select Case CurrentRegion
                Case 1
                    GammaVal = 0
                    For i = 1 To NumInterpValues
                        ' Region 1 form: the sum of n*(7.1 - pi)^I*(tau - 1.222)^J.
                        GammaVal += SmallN(i) * (7.1 - PiVal) ^ CapI(i) * (TauVal - 1.222) ^ CapJ(i)
                    Next
                Case 2
                    ' Region 2 gamma is an ideal part, ln(pi) plus the sum of n0*tau^J0, plus a
                    ' residual sum in pi and (tau - 0.5); pi must be positive for the log.
                    GammaIdeal = Math.Log(PiVal)
                    For i = 1 To NumInterpValuesIdeal
                        GammaIdeal += SmallNIdeal(i) * TauVal ^ CapJIdeal(i)
                    Next
                    GammaResidual = 0
                    For i = 1 To NumInterpValues
                        GammaResidual += SmallN(i) * PiVal ^ CapI(i) * (TauVal - 0.5) ^ CapJ(i)
                    Next
                    GammaVal = GammaIdeal + GammaResidual
                Case 5
                    GammaIdeal = Math.Log(PiVal)
                    For i = 1 To NumInterpValuesIdeal
                        GammaIdeal += SmallNIdeal(i) * TauVal ^ CapJIdeal(i)
                    Next
                    GammaResidual = 0
                    For i = 1 To NumInterpValues
                        ' The region 5 residual uses tau directly, with no 0.5 shift.
                        GammaResidual += SmallN(i) * PiVal ^ CapI(i) * TauVal ^ CapJ(i)
                    Next
                    GammaVal = GammaIdeal + GammaResidual
            End Select
            GetGamma = GammaVal
            LastRegion = CurrentRegion
            LastPi = PiVal
            LastTau = TauVal
            LastGamma = GammaVal
        End If

    End Function

    ''' <summary>
    ''' Dimensionless Helmholtz free energy phi, for region 3 only: n1*ln(delta) plus the power sum
    ''' from the second term on, which is why the loop starts at 2. Other regions return 0.
    ''' </summary>
    Private Function GetPhi(ByRef CurrentRegion As Integer, ByRef TauVal As Double, ByRef DeltaVal As Double) As Double
        Dim i As Integer

        Select Case CurrentRegion
            Case 3
                GetPhi = SmallN(1) * Math.Log(DeltaVal)
                For i = 2 To NumInterpValues
                    GetPhi += SmallN(i) * DeltaVal ^ CapI(i) * TauVal ^ CapJ(i)
                Next
        End Select

    End Function

    ''' <summary>
    ''' Derivative of gamma with respect to pi, cached like GetGamma but with ResidualOnly also in
    ''' the key. ResidualOnly drops the ideal 1/pi part in regions 2 and 5 and has no effect in
    ''' region 1, which has no ideal part.
    ''' </summary>
    Private Function GetGammaPi(ByRef CurrentRegion As Integer, ByRef PiVal As Double, ByRef TauVal As Double, Optional ByRef ResidualOnly As Boolean = False) As Double
        Static LastRegion As Integer
        Static LastPi As Double
        Static LastTau As Double
        Static LastResidualOnly As Boolean
        Static LastGammaPi As Double
        Dim GammaPiVal As Double

        If CurrentRegion = LastRegion And PiVal = LastPi And TauVal = LastTau And ResidualOnly = LastResidualOnly Then
            GetGammaPi = LastGammaPi
        Else
            Dim GammaPiIdeal, GammaPiResidual As Double
            Dim i As Integer
            Select Case CurrentRegion
                Case 1
                    GammaPiVal = 0
                    For i = 1 To NumInterpValues
                        GammaPiVal -= SmallN(i) * CapI(i) * (7.1 - PiVal) ^ (CapI(i) - 1) * (TauVal - 1.222) ^ CapJ(i)
                    Next
                Case 2
                    ' The derivative of ln(pi) is 1/pi; for example, pi = 0.1 gives an ideal part
                    ' of 10.
                    GammaPiIdeal = 1 / PiVal
                    GammaPiResidual = 0
                    For i = 1 To NumInterpValues
                        GammaPiResidual += SmallN(i) * CapI(i) * PiVal ^ (CapI(i) - 1) * (TauVal - 0.5) ^ CapJ(i)
                    Next
                    If ResidualOnly Then
                        GammaPiVal = GammaPiResidual
                    Else
                        GammaPiVal = GammaPiIdeal + GammaPiResidual
                    End If
                Case 5
                    GammaPiIdeal = 1 / PiVal
                    GammaPiResidual = 0
                    For i = 1 To NumInterpValues
                        GammaPiResidual += SmallN(i) * CapI(i) * PiVal ^ (CapI(i) - 1) * TauVal ^ CapJ(i)
                    Next
                    If ResidualOnly Then
                        GammaPiVal = GammaPiResidual
                    Else
                        GammaPiVal = GammaPiIdeal + GammaPiResidual
                    End If
            End Select
            GetGammaPi = GammaPiVal
            LastRegion = CurrentRegion
            LastPi = PiVal
            LastTau = TauVal
            LastResidualOnly = ResidualOnly
            LastGammaPi = GammaPiVal
        End If

    End Function

    ''' <summary>
    ''' Derivative of phi with respect to delta: the ln(delta) term gives n1/delta, and the
    ''' remaining terms give I*delta^(I-1) from the second term on. Returns 0 for regions other than
    ''' 3.
    ''' </summary>
    Private Function GetPhiDelta(ByRef CurrentRegion As Integer, ByRef TauVal As Double, ByRef DeltaVal As Double) As Double
        Dim i As Integer

        Select Case CurrentRegion
            Case 3
                GetPhiDelta = SmallN(1) / DeltaVal
                For i = 2 To NumInterpValues
                    GetPhiDelta += SmallN(i) * CapI(i) * DeltaVal ^ (CapI(i) - 1) * TauVal ^ CapJ(i)
                Next
        End Select

    End Function

    ''' <summary>
    ''' Mixed second derivative of gamma in pi and tau, cached the same way as GetGammaPi.
    ''' </summary>
    Private Function GetGammaPiTau(ByRef CurrentRegion As Integer, ByRef PiVal As Double, ByRef TauVal As Double, Optional ByRef ResidualOnly As Boolean = False) As Double
        Static LastRegion As Integer
        Static LastPi As Double
        Static LastTau As Double
        Static LastResidualOnly As Boolean
        Static LastGammaPiTau As Double
        Dim GammaPiTauVal As Double

        If CurrentRegion = LastRegion And PiVal = LastPi And TauVal = LastTau And ResidualOnly = LastResidualOnly Then
            GetGammaPiTau = LastGammaPiTau
        Else
            Dim GammaPiTauIdeal, GammaPiTauResidual As Double
            Dim i As Integer
            Select Case CurrentRegion
                Case 1
                    GammaPiTauVal = 0
                    For i = 1 To NumInterpValues
                        ' The same sign flip comes from differentiating (7.1 - pi), and J*(tau -
                        ' 1.222)^(J-1) comes from the tau side.
                        GammaPiTauVal -= SmallN(i) * CapI(i) * (7.1 - PiVal) ^ (CapI(i) - 1) * CapJ(i) * (TauVal - 1.222) ^ (CapJ(i) - 1)
                    Next
                Case 2
                    ' The ideal part, ln(pi) plus the sum of n0*tau^J0, separates pi and tau, so
                    ' its mixed derivative is zero and only the residual sum contributes.
                    GammaPiTauIdeal = 0
                    GammaPiTauResidual = 0
                    For i = 1 To NumInterpValues
                        GammaPiTauResidual += SmallN(i) * CapI(i) * PiVal ^ (CapI(i) - 1) * CapJ(i) * (TauVal - 0.5) ^ (CapJ(i) - 1)
                    Next
                    If ResidualOnly Then
                        GammaPiTauVal = GammaPiTauResidual
                    Else
                        GammaPiTauVal = GammaPiTauIdeal + GammaPiTauResidual
                    End If
                Case 5
                    GammaPiTauIdeal = 0
                    GammaPiTauResidual = 0
                    For i = 1 To NumInterpValues
                        GammaPiTauResidual += SmallN(i) * CapI(i) * PiVal ^ (CapI(i) - 1) * CapJ(i) * TauVal ^ (CapJ(i) - 1)
                    Next
                    If ResidualOnly Then
                        GammaPiTauVal = GammaPiTauResidual
                    Else
                        GammaPiTauVal = GammaPiTauIdeal + GammaPiTauResidual
                    End If
            End Select
            GetGammaPiTau = GammaPiTauVal
            LastRegion = CurrentRegion
            LastPi = PiVal
            LastTau = TauVal
            LastResidualOnly = ResidualOnly
            LastGammaPiTau = GammaPiTauVal
        End If

    End Function

    ''' <summary>
    ''' Mixed delta-tau derivative of phi. The n1*ln(delta) term has no tau dependence, so the sum
    ''' starts at zero and skips the first term.
    ''' </summary>
    Private Function GetPhiDeltaTau(ByRef CurrentRegion As Integer, ByRef TauVal As Double, ByRef DeltaVal As Double) As Double
        Dim i As Integer

        Select Case CurrentRegion
            Case 3
                GetPhiDeltaTau = 0
                For i = 2 To NumInterpValues
                    GetPhiDeltaTau += SmallN(i) * CapI(i) * DeltaVal ^ (CapI(i) - 1) * CapJ(i) * TauVal ^ (CapJ(i) - 1)
                Next
        End Select

    End Function

    ''' <summary>
    ''' Maps a property index to a value in output units, scaling the region's dimensionless results
    ''' by Rgas and T as each property needs. Indices without a case, including 11, return 0.
    ''' </summary>
    Private Function GetASME97PropertyResults(ByRef Index As Integer, ByRef stateSaturation As Integer, ByRef Region As Integer,
                                              ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double
        ' To handle divide by zero in Vapor pressure region between 80 and 90 C
        If GlobalDeclarations.EXE_Mode Then
            ' With EXE_Mode set, a runtime error moves on to the next statement instead of
            ' propagating, so the function can return 0 or a partly computed value.
            On Error Resume Next
        End If
        Select Case Index
            Case 1 ' Pressure - picks up value from calling routine
                If Region = 3 Then
                    ' Region 3 pressure is delta*phi_delta times rho*R*T. Density in kg/m^3 times
                    ' kJ/kg-K times K gives kPa, and the /1000 makes MPa.
                    GetASME97PropertyResults = GetSpecificPressure(stateSaturation, Region, PVal, TVal, Dval, Qual) * Dval * Rgas * TVal / 1000
                Else
                    GetASME97PropertyResults = PVal
                End If
            Case 2 ' Temperature - just sent back
                GetASME97PropertyResults = TVal
            Case 4 ' Density  SV = PVx 1000 / (RG * TV)
                ' And binds tighter than Or, so this reads Region = 3 Or (Region = 4 And T >=
                ' 623.15); those states take density from Dval. Otherwise v = (Pv/RT)*R*T/P/1000.
                ' For example, a dimensionless 1 at 500 K and 1 MPa gives 0.2308 m^3/kg, or a
                ' density of 4.333 kg/m^3.
                If Region = 3 Or Region = 4 And TVal >= 623.15 Then
                    GetASME97PropertyResults = Dval
                Else
                    GetASME97PropertyResults = GetSpecificVolume(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas * TVal / PVal / 1000
                    GetASME97PropertyResults = 1 / GetASME97PropertyResults
                End If
            Case 5 ' Specific volume   SV = RG * TV / (PV * 1000)
                If Region = 3 Or Region = 4 And TVal >= 623.15 Then
                    GetASME97PropertyResults = 1 / Dval
                Else
                    GetASME97PropertyResults = GetSpecificVolume(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas * TVal / PVal / 1000
                End If
            Case 6 ' entropy   SE = RG * EL
                ' The entropy result is s/R, so multiplying by Rgas gives kJ/kg-K. Internal energy
                ' and enthalpy come back as u/(RT) and h/(RT), hence the extra TVal.
                GetASME97PropertyResults = GetSpecificEntropy(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas
            Case 7 ' internal energy   SU = RG * TV * ULBar
                GetASME97PropertyResults = GetSpecificInternalEnergy(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas * TVal
            Case 3 ' enthalpy  SH = RG * TV * HL
                GetASME97PropertyResults = GetSpecificEnthalpy(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas * TVal
            Case 8 ' Quality
                GetASME97PropertyResults = Qual
            Case 11 ' Undefined
            Case 12     'Thermal Conductivity
                ' Transport properties need a density, found the same way as for index 4, and pass
                ' it with T to the correlation.
                Dim DensTc As Double
                If Region = 3 Or Region = 4 And TVal >= 623.15 Then
                    DensTc = Dval
                Else
                    DensTc = GetSpecificVolume(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas * TVal / PVal / 1000
                    DensTc = 1 / DensTc
                End If
                GetASME97PropertyResults = GetThermCond(TVal, DensTc)
            Case 13     '' Viscosity
                Dim DensTc As Double
                If Region = 3 Or Region = 4 And TVal >= 623.15 Then
                    DensTc = Dval
                Else
                    DensTc = GetSpecificVolume(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas * TVal / PVal / 1000
                    DensTc = 1 / DensTc
                End If
                GetASME97PropertyResults = GetViscosity(TVal, DensTc)
            Case 14     ' Specific Heat Cp
                GetASME97PropertyResults = GetSpecificCP(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas
            Case 15     ' Specific Heat Cv
                GetASME97PropertyResults = GetSpecificCV(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas
            Case 16     ' Speed of Sound
                ' The speed of sound comes back as w^2/(RT); multiplying by R*T gives kJ/kg, and
                ' *1000 gives m^2/s^2. A non-positive square has no real root, so a special output
                ' flag value is returned instead.
                GetASME97PropertyResults = GetSpecificSpeedSound(stateSaturation, Region, PVal, TVal, Dval, Qual) * Rgas * TVal * 1000
                If GetASME97PropertyResults > 0 Then
                    GetASME97PropertyResults = Sqrt(GetASME97PropertyResults)
                Else
                    GetASME97PropertyResults = GetSpecialOutputFlags(6, False)
                End If
            Case 17 ' Cp/Cv
                ' Cp/Cv is a ratio of two dimensionless values, so Rgas cancels and is not
                ' applied.
                GetASME97PropertyResults = GetSpecificCP(stateSaturation, Region, PVal, TVal, Dval, Qual)
                GetASME97PropertyResults /= GetSpecificCV(stateSaturation, Region, PVal, TVal, Dval, Qual)
        End Select

    End Function

    ''' <summary>
    ''' Bulk modulus in MPa. The adiabatic form is rho*w^2, with w from index 16 and Dval taken as
    ''' the density, and /1e6 turns Pa into MPa. The isothermal form finds the density change with
    ''' pressure at fixed T by finite differences.
    ''' </summary>
    Friend Function GetBulkModulus(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double,
            ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double, Optional ByVal GetAdiabaticModulus As Boolean = True) As Double

        Dim SpeedofSound As Double
        If GetAdiabaticModulus Then
            SpeedofSound = GetASME97PropertyResults(16, stateSaturation, Region, PVal, TVal, Dval, Qual)
            Return SpeedofSound ^ 2 * Dval / 1000000
        Else
            Dim DensityP1, DensityP2 As Double
            Dim Psat As Double = GetPsat(TVal)
            ' The step is 1% of the pressure with a 0.025 MPa floor. When that step exceeds the
            ' distance to the saturation pressure, the lower step becomes |P - Psat| + 0.0005 and
            ' the upper step becomes Minimum of that and twice the step. For example, P = 1 MPa
            ' gives 0.01, raised to 0.025; with Psat = 0.99 the gap 0.01 is smaller, so the lower
            ' step is 0.0105 and the upper is Minimum(0.0105, 0.05) = 0.0105.
            Dim Numeric_Value1 = 0.01 * PVal
            Dim Numeric_Value2 As Double

            If Numeric_Value1 < 0.025 Then
                Numeric_Value1 = 0.025
            End If

            Numeric_Value2 = Numeric_Value1
            If Numeric_Value1 > Math.Abs(PVal - Psat) Then
                Numeric_Value2 = Math.Abs(PVal - Psat) + 0.0005
                Numeric_Value1 = Minimum(Numeric_Value2, 2 * Numeric_Value1)
            End If
            Dim Press2 = PVal + Numeric_Value1
            Dim Press1 = PVal - Numeric_Value2

            ' Both densities use the same Region, Dval and Qual as the unperturbed state. The
            ' result is K = rho*(P2 - P1)/(rho2 - rho1), and equal densities return 0 instead of
            ' dividing by zero.
            DensityP2 = 1 / (GetSpecificVolume(stateSaturation, Region, Press2, TVal, Dval, Qual) * Rgas * TVal / Press2 / 1000)
            DensityP1 = 1 / (GetSpecificVolume(stateSaturation, Region, Press1, TVal, Dval, Qual) * Rgas * TVal / Press1 / 1000)
            If DensityP2 - DensityP1 <> 0 Then
                Return Dval * (Press2 - Press1) / (DensityP2 - DensityP1)
            Else
                Return 0
            End If

        End If

    End Function

    ''' <summary>
    ''' Returns the dimensionless Pv/(RT) for the region, which is pi times GetGammaPi; callers
    ''' convert it to m^3/kg. Region 3 has no branch and returns 0, and callers read region 3
    ''' density from Dval instead.
    ''' </summary>
    Private Function GetSpecificVolume(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        Dim pi As Double
        Dim tau As Double
        Dim VfTemp As Double, VgTemp As Double

        Select Case Region
            Case 1
                ' The region's terms must be loaded before GetGammaPi, because the sum reads the
                ' shared arrays.
                SetRegionInterpValues(Region, 0)
                pi = PVal / PStar1
                tau = TStar1 / TVal
                GetSpecificVolume = pi * GetGammaPi(Region, pi, tau)
            Case 2
                SetRegionInterpValues(Region, 0)
                pi = PVal / PStar2
                tau = TStar2 / TVal
                GetSpecificVolume = pi * GetGammaPi(Region, pi, tau)
            Case 3
            Case 4
                ' Two-phase region. stateSaturation 0 takes the liquid side (region 1 up to 623.15
                ' K, region 3 above), 1 takes vapor from region 2, and any other value blends the
                ' two by quality.
                Select Case stateSaturation
                    Case 0 ' not given - general case
                        If TVal <= 623.15 Then
                            SetRegionInterpValues(1, 0)
                            GetSpecificVolume = GetSpecificVolume(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            SetRegionInterpValues(3, 0)
                            GetSpecificVolume = GetSpecificVolume(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                    Case 1
                        SetRegionInterpValues(2, 0)
                        GetSpecificVolume = GetSpecificVolume(stateSaturation, 2, PVal, TVal, Dval, Qual)
                    Case Else
                        If TVal <= 623.15 Then
                            SetRegionInterpValues(1, 0)
                            VfTemp = GetSpecificVolume(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            SetRegionInterpValues(3, 0)
                            VfTemp = GetSpecificVolume(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                        SetRegionInterpValues(2, 0)
                        VgTemp = GetSpecificVolume(stateSaturation, 2, PVal, TVal, Dval, Qual)
                        ' Both phases share P and T, so blending the dimensionless values by
                        ' quality is the same as blending volumes. For example, liquid 0.01, vapor
                        ' 0.9 and Qual 0.25 give 0.01 + 0.25*0.89 = 0.2325.
                        GetSpecificVolume = VfTemp + Qual * (VgTemp - VfTemp)
                End Select
            Case 5
                SetRegionInterpValues(Region, 0)
                pi = PVal / PStar5
                ' PStar5 is 1 MPa, so pi equals the pressure in MPa.
                tau = TStar5 / TVal
                GetSpecificVolume = pi * GetGammaPi(Region, pi, tau)
        End Select

    End Function

    ''' <summary>
    ''' Returns h/(RT): tau times GetGammaTau in regions 1, 2 and 5, and tau*GetPhiTau +
    ''' delta*GetPhiDelta in region 3, which needs density in Dval. Region 4 chooses liquid, vapor
    ''' or a quality blend in the same way as GetSpecificVolume.
    ''' </summary>
    Private Function GetSpecificEnthalpy(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim pi As Double
        Dim tau As Double
        Dim Delta As Double
        Dim hfTemp As Double, hgTemp As Double

        Select Case Region
            Case 1
                SetRegionInterpValues(Region, 0)
                pi = PVal / PStar1
                tau = TStar1 / TVal
                GetSpecificEnthalpy = tau * GetGammaTau(Region, pi, tau)
            Case 2
                SetRegionInterpValues(Region, 0)
                pi = PVal / PStar2
                tau = TStar2 / TVal
                GetSpecificEnthalpy = tau * GetGammaTau(Region, pi, tau)
            Case 3
                SetRegionInterpValues(Region, 0)
                tau = TStar3 / TVal
                ' For example, Dval = 644 kg/m^3 gives delta = 2.
                Delta = Dval / DStar3
                GetSpecificEnthalpy = tau * GetPhiTau(Region, tau, Delta) + Delta * GetPhiDelta(Region, tau, Delta)
            Case 4
                Select Case stateSaturation
                    Case 0 ' not given - general case
                        If TVal <= 623.15 Then
                            SetRegionInterpValues(1, 0)
                            GetSpecificEnthalpy = GetSpecificEnthalpy(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            SetRegionInterpValues(3, 0)
                            GetSpecificEnthalpy = GetSpecificEnthalpy(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                    Case 1
                        SetRegionInterpValues(2, 0)
                        GetSpecificEnthalpy = GetSpecificEnthalpy(stateSaturation, 2, PVal, TVal, Dval, Qual)
                    Case Else
                        If TVal <= 623.15 Then
                            SetRegionInterpValues(1, 0)
                            hfTemp = GetSpecificEnthalpy(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            SetRegionInterpValues(3, 0)
                            hfTemp = GetSpecificEnthalpy(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                        SetRegionInterpValues(2, 0)
                        hgTemp = GetSpecificEnthalpy(stateSaturation, 2, PVal, TVal, Dval, Qual)
                        ' Blending h/(RT) by quality at the shared T is the same as blending the
                        ' enthalpies themselves.
                        GetSpecificEnthalpy = hfTemp + Qual * (hgTemp - hfTemp)
                End Select
            Case 5
                SetRegionInterpValues(Region, 0)
                pi = PVal / PStar5
                tau = TStar5 / TVal
                GetSpecificEnthalpy = tau * GetGammaTau(Region, pi, tau)
        End Select
    End Function

End Module
