' Evaluates dimensionless water and steam properties (cp, cv, squared speed of sound, internal
' energy, a region 3 pressure ratio and entropy) from region-specific equations of state, and
' converts results to US customary units. Each property function reduces pressure, temperature or
' density by its region's reducing values and calls SetRegionInterpValues for that region. It then
' combines derivatives of a Gibbs-type function gamma (regions 1, 2 and 5) or a Helmholtz-type
' function phi (region 3), which are summed over the module-level coefficient arrays. Region 4
' recurses into region 1 or 3 for liquid and region 2 for vapor, blending the two by quality for
' mixtures. Three of the derivative helpers memoize their last result in static variables.
Imports System.Math
Imports System.ServiceModel

Partial Module ASME97Steam_Mod

    ' Constants
    ''' <summary>
    ''' Saturated liquid up to this temperature in K is evaluated in region 1, above it in region 3.
    ''' </summary>
    Private Const T1max As Double = 623.15
    ''' <summary>
    ''' Reducing pressure in MPa for region 1; the other regions divide by 1 MPa instead.
    ''' </summary>
    Private Const PStar1 As Double = 16.53

#Region "Thermodynamic & Transport Properties"

#Region "Region 1, 2, 3, 4 (saturated liquid / saturated vapor), and 5"

    ''' <summary>
    ''' Computes the reduced heat capacity cp/R; no gas constant is applied here. All arguments are
    ''' ByRef but none is assigned. Only the inputs for the chosen region are read: PVal and TVal
    ''' for regions 1, 2 and 5, TVal and Dval for region 3, plus stateSaturation and Qual for region
    ''' 4. A Region outside 1 to 5 matches no case and returns 0.
    ''' </summary>
    Private Function GetSpecificCP(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double
        ' Returns the specific heat capacity at constant pressure, cp.
        ' Inputs: the region, pressure, temperature (or density) and quality (if in region 4)
        ' Units:  Pval in MPa, Tval in K, Dval in kg/m^3, Qual is dimensionless
        If EXE_Mode Then On Error Resume Next
        Dim PiVal As Double         'Val for reduced pressure PiVal = PVal / PstarX
        Dim TauVal As Double        'Value for reduced temperature TauVal = TstarX / TVal
        Dim DeltaVal As Double      'Value for reduced density DeltaVal = DVal / DstarX
        Dim RegionTemp As Integer
        Dim HoldVal As Double
        Dim HoldVal2 As Double

        ' Each branch calls SetRegionInterpValues before any derivative helper, because those
        ' helpers read whatever coefficients sit in the module-level arrays at call time.
        Select Case Region
            Case 1
                Call SetRegionInterpValues(Region, 0)
                ' Example: 10 MPa and 400 K give PiVal = 10/16.53, about 0.605, and TauVal =
                ' 1386/400 = 3.465.
                PiVal = PVal / PStar1
                TauVal = 1386 / TVal
                ' GetGammaTauTau keeps its last result, so a repeat call in the same evaluation
                ' with equal arguments returns at once.
                GetSpecificCP = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)
            Case 2
                Call SetRegionInterpValues(Region, 0)
                ' Dividing by 1 MPa leaves PiVal numerically equal to PVal; region 2 reduces
                ' temperature by 540 K.
                PiVal = PVal / 1
                TauVal = 540 / TVal
                GetSpecificCP = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)
            Case 3
                Call SetRegionInterpValues(Region, 0)
                ' Region 3 is density-based: TauVal uses 647.096 K and DeltaVal divides the
                ' density by 322 kg/m^3, so PVal is not read.
                TauVal = 647.096 / TVal
                DeltaVal = Dval / 322
                GetSpecificCP = -TauVal ^ 2 * GetPhiTauTau(Region, TauVal, DeltaVal)
                ' HoldVal is delta*phi_delta - delta*tau*phi_delta_tau and HoldVal2 is
                ' 2*delta*phi_delta + delta^2*phi_delta_delta. Adding HoldVal^2/HoldVal2 turns the
                ' -tau^2*phi_tau_tau term into cp. A HoldVal2 of 0 gives Infinity or NaN, because
                ' Double division raises no error.
                HoldVal = DeltaVal * GetPhiDelta(Region, TauVal, DeltaVal) - DeltaVal * TauVal * GetPhiDeltaTau(Region, TauVal, DeltaVal)
                HoldVal2 = 2 * DeltaVal * GetPhiDelta(Region, TauVal, DeltaVal) + DeltaVal ^ 2 * GetPhiDeltaDelta(Region, TauVal, DeltaVal)

                GetSpecificCP = GetSpecificCP + HoldVal ^ 2 / HoldVal2

            Case 4
                ' Region 4: stateSaturation 0 means saturated liquid, 1 means saturated vapor, and
                ' any other value means a two-phase mixture weighted by Qual.
                Select Case stateSaturation
                    Case 0
                        ' At exactly 623.15 K the region 1 branch is taken, because the test is
                        ' <=. The region 3 branch reads Dval rather than PVal, so hotter liquid
                        ' depends on the density the caller supplies.
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            ' The literal region is passed through a temporary to the ByRef
                            ' parameter, so the caller's Region stays 4. The called branch also
                            ' runs SetRegionInterpValues itself.
                            GetSpecificCP = GetSpecificCP(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificCP = GetSpecificCP(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                    ' Saturated vapor always uses region 2 at any temperature, with the same PVal
                    ' and TVal.
                    Case 1
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        GetSpecificCP = GetSpecificCP(stateSaturation, 2, PVal, TVal, Dval, Qual)
                    ' Mixture: the liquid and vapor values are each computed from the same PVal,
                    ' TVal and Dval, then blended.
                    Case Else
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificCP(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificCP(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        HoldVal2 = GetSpecificCP(stateSaturation, 2, PVal, TVal, Dval, Qual)

                        ' Linear blend in Qual: 0 returns the liquid value and 1 the vapor value.
                        ' For liquid 4.0, vapor 2.0 and Qual 0.25 the result is 4.0 + 0.25*(2.0 -
                        ' 4.0) = 3.5. Qual is not clamped, so values outside 0 to 1 extrapolate.
                        GetSpecificCP = HoldVal + Qual * (HoldVal2 - HoldVal)
                End Select

            Case 5
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                ' Region 5 reduces by 1 MPa and 1000 K and uses the same cp expression as regions
                ' 1 and 2.
                TauVal = 1000 / TVal
                GetSpecificCP = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)
        End Select
    End Function

    ''' <summary>
    ''' Computes the reduced cv/R with the same argument rules and region 4 dispatch as
    ''' GetSpecificCP. Regions 1, 2 and 5 start from -tau^2*gamma_tau_tau and correct it with
    ''' pressure derivatives. Region 3 uses the tau term alone.
    ''' </summary>
    Private Function GetSpecificCV(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double
        ' Returns the specific heat capacity at constant volume, cv.
        ' Inputs: the region, pressure, temperature (or density) and quality (if in region 4)
        ' Units:  Pval in MPa, Tval in K, Dval in kg/m^3, Qual is dimensionless
        If EXE_Mode Then On Error Resume Next
        Dim PiVal As Double         'Val for reduced pressure PiVal = PVal / PStar
        Dim TauVal As Double        'Value for reduced temperature TauVal = TstarX / TVal
        Dim DeltaVal As Double      'Value for reduced density DeltaVal = DVal / DstarX
        Dim RegionTemp As Integer
        Dim HoldVal As Double
        Dim HoldVal2 As Double

        Select Case Region
            Case 1
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / PStar1
                TauVal = 1386 / TVal
                GetSpecificCV = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)
                ' Region 1 adds (gamma_pi - tau*gamma_pi_tau)^2/gamma_pi_pi. GetGammaPiPi is
                ' called without ResidualOnly, so the full value is returned and cached under a
                ' False flag.
                HoldVal = GetGammaPi(Region, PiVal, TauVal) - TauVal * GetGammaPiTau(Region, PiVal, TauVal)
                GetSpecificCV = GetSpecificCV + HoldVal ^ 2 / GetGammaPiPi(Region, PiVal, TauVal)

            Case 2
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                TauVal = 540 / TVal
                GetSpecificCV = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)
                ' Regions 2 and 5 pass True to the pi-derivative helpers to get residual parts
                ' only. The explicit 1 terms in HoldVal and HoldVal2 carry the ideal-gas pressure
                ' dependence, and the correction is subtracted rather than added.
                HoldVal = (1 + PiVal * GetGammaPi(Region, PiVal, TauVal, True)) - TauVal * PiVal * GetGammaPiTau(Region, PiVal, TauVal, True)
                HoldVal2 = 1 - PiVal ^ 2 * GetGammaPiPi(Region, PiVal, TauVal, True)

                GetSpecificCV = GetSpecificCV - HoldVal ^ 2 / HoldVal2

            Case 3
                Call SetRegionInterpValues(Region, 0)
                TauVal = 647.096 / TVal
                DeltaVal = Dval / 322
                ' Region 3 cv/R is -tau^2*phi_tau_tau with no density-derivative term, unlike the
                ' region 3 branch of GetSpecificCP.
                GetSpecificCV = -TauVal ^ 2 * GetPhiTauTau(Region, TauVal, DeltaVal)


            Case 4
                Select Case stateSaturation
                    Case 0
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificCV = GetSpecificCV(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificCV = GetSpecificCV(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                    Case 1
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        GetSpecificCV = GetSpecificCV(stateSaturation, 2, PVal, TVal, Dval, Qual)
                    Case Else
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificCV(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificCV(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        HoldVal2 = GetSpecificCV(stateSaturation, 2, PVal, TVal, Dval, Qual)

                        ' cv of a two-phase state is the same linear Qual blend of the saturated
                        ' liquid and vapor values.
                        GetSpecificCV = HoldVal + Qual * (HoldVal2 - HoldVal)
                End Select

            Case 5
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                TauVal = 1000 / TVal
                GetSpecificCV = -TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal)
                ' Same residual-only form as region 2, with TauVal = 1000/TVal and no tau shift
                ' inside the helpers.
                HoldVal = (1 + PiVal * GetGammaPi(Region, PiVal, TauVal, True)) - TauVal * PiVal * GetGammaPiTau(Region, PiVal, TauVal, True)
                HoldVal2 = 1 - PiVal ^ 2 * GetGammaPiPi(Region, PiVal, TauVal, True)

                GetSpecificCV = GetSpecificCV - HoldVal ^ 2 / HoldVal2

        End Select
    End Function

    ''' <summary>
    ''' Computes the dimensionless squared ratio w^2/(R*T). No square root or R*T scaling is
    ''' applied, so getting a speed needs both steps afterwards. Region dispatch matches
    ''' GetSpecificCP.
    ''' </summary>
    Private Function GetSpecificSpeedSound(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double
        ' Returns the speed of sound, c.
        ' Inputs: the region, pressure, temperature (or density) and quality (if in region 4)
        ' Units:  Pval in MPa, Tval in K, Dval in kg/m^3, Qual is dimensionless
        If EXE_Mode Then On Error Resume Next
        Dim PiVal As Double         'Val for reduced pressure PiVal = PVal / PStarX
        Dim TauVal As Double        'Value for reduced temperature TauVal = TstarX / TVal
        Dim DeltaVal As Double      'Value for reduced density DeltaVal = DVal / DstarX
        Dim RegionTemp As Integer
        ' In VB.NET the single As clause gives all three names the Double type.
        Dim HoldVal, HoldVal2, HoldVal3 As Double

        Select Case Region
            Case 1
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / PStar1
                TauVal = 1386 / TVal
                ' Region 1 divides gamma_pi^2 by ((gamma_pi -
                ' tau*gamma_pi_tau)^2/(tau^2*gamma_tau_tau) - gamma_pi_pi). HoldVal2 and HoldVal3
                ' hold the two stages of that denominator.
                HoldVal = GetGammaPi(Region, PiVal, TauVal) - TauVal * GetGammaPiTau(Region, PiVal, TauVal)
                HoldVal2 = HoldVal ^ 2 / (TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal))
                HoldVal3 = HoldVal2 - GetGammaPiPi(Region, PiVal, TauVal)

                GetSpecificSpeedSound = GetGammaPi(Region, PiVal, TauVal) ^ 2 / HoldVal3

            Case 2
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                TauVal = 540 / TVal
                ' The pi derivatives are residual-only (True) with explicit 1 terms.
                ' GetGammaTauTau takes no flag and returns ideal plus residual.
                HoldVal = 1 + PiVal * GetGammaPi(Region, PiVal, TauVal, True) - TauVal * PiVal * GetGammaPiTau(Region, PiVal, TauVal, True)
                HoldVal2 = HoldVal ^ 2 / (TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal))
                HoldVal3 = HoldVal2 + (1 - PiVal ^ 2 * GetGammaPiPi(Region, PiVal, TauVal, True))

                ' The numerator is (1 + PiVal*gamma_pi_residual)^2, written out as 1 + 2*pi*g +
                ' pi^2*g^2.
                GetSpecificSpeedSound = ((1 + 2 * PiVal * GetGammaPi(Region, PiVal, TauVal, True) + PiVal ^ 2 * GetGammaPi(Region, PiVal, TauVal, True) ^ 2) / HoldVal3)

            Case 3
                Call SetRegionInterpValues(Region, 0)
                TauVal = 647.096 / TVal
                DeltaVal = Dval / 322


                ' Region 3 starts from 2*delta*phi_delta + delta^2*phi_delta_delta, the same
                ' quantity as HoldVal2 in the cp branch. It then subtracts (delta*phi_delta -
                ' delta*tau*phi_delta_tau)^2/(tau^2*phi_tau_tau).
                GetSpecificSpeedSound = 2 * DeltaVal * GetPhiDelta(Region, TauVal, DeltaVal) + DeltaVal ^ 2 * GetPhiDeltaDelta(Region, TauVal, DeltaVal)
                HoldVal = DeltaVal * GetPhiDelta(Region, TauVal, DeltaVal) - DeltaVal * TauVal * GetPhiDeltaTau(Region, TauVal, DeltaVal)
                HoldVal2 = TauVal ^ 2 * GetPhiTauTau(Region, TauVal, DeltaVal)

                GetSpecificSpeedSound = GetSpecificSpeedSound - HoldVal ^ 2 / HoldVal2

            Case 4
                Select Case stateSaturation
                    Case 0
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificSpeedSound = GetSpecificSpeedSound(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificSpeedSound = GetSpecificSpeedSound(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                    Case 1
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        GetSpecificSpeedSound = GetSpecificSpeedSound(stateSaturation, 2, PVal, TVal, Dval, Qual)
                    Case Else
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificSpeedSound(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificSpeedSound(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        HoldVal2 = GetSpecificSpeedSound(stateSaturation, 2, PVal, TVal, Dval, Qual)

                        ' The Qual blend is applied to the squared reduced ratio, not to a speed.
                        GetSpecificSpeedSound = HoldVal + Qual * (HoldVal2 - HoldVal)
                End Select

            Case 5
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                TauVal = 1000 / TVal
                HoldVal = 1 + PiVal * GetGammaPi(Region, PiVal, TauVal, True) - TauVal * PiVal * GetGammaPiTau(Region, PiVal, TauVal, True)
                HoldVal2 = HoldVal ^ 2 / (TauVal ^ 2 * GetGammaTauTau(Region, PiVal, TauVal))
                HoldVal3 = HoldVal2 + (1 - PiVal ^ 2 * GetGammaPiPi(Region, PiVal, TauVal, True))

                GetSpecificSpeedSound = ((1 + 2 * PiVal * GetGammaPi(Region, PiVal, TauVal, True) + PiVal ^ 2 * GetGammaPi(Region, PiVal, TauVal, True) ^ 2) / HoldVal3)

        End Select
    End Function

    ''' <summary>
    ''' Computes reduced internal energy u/(R*T) with the usual region dispatch. Regions 1, 2 and 5
    ''' use tau*gamma_tau - pi*gamma_pi, and region 3 uses tau*phi_tau alone.
    ''' </summary>
    Private Function GetSpecificInternalEnergy(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double
        ' Returns the specific internal energy, e.
        ' Inputs: the region, pressure, temperature (or density) and quality (if in region 4)
        ' Units:  Pval in MPa, Tval in K, Dval in kg/m^3, Qual is dimensionless
        If EXE_Mode Then On Error Resume Next
        Dim PiVal As Double         'Val for reduced pressure PiVal = PVal / PStarX
        Dim TauVal As Double        'Value for reduced temperature TauVal = TstarX / TVal
        Dim DeltaVal As Double      'Value for reduced density DeltaVal = DVal / DstarX
        Dim RegionTemp As Integer
        Dim HoldVal, HoldVal2 As Double

        Select Case Region
            Case 1
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / PStar1
                TauVal = 1386 / TVal
                GetSpecificInternalEnergy = TauVal * GetGammaTau(Region, PiVal, TauVal) - PiVal * GetGammaPi(Region, PiVal, TauVal)

            Case 2
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                TauVal = 540 / TVal
                ' Unlike the cv and sound-speed branches, region 2 here calls GetGammaPi without
                ' the True flag passed elsewhere.
                GetSpecificInternalEnergy = TauVal * GetGammaTau(Region, PiVal, TauVal) - PiVal * GetGammaPi(Region, PiVal, TauVal)
            Case 3
                Call SetRegionInterpValues(Region, 0)
                TauVal = 647.096 / TVal
                DeltaVal = Dval / 322

                ' GetPhiTau has no cache, so its sum is recomputed on every call.
                GetSpecificInternalEnergy = TauVal * GetPhiTau(Region, TauVal, DeltaVal)

            Case 4
                Select Case stateSaturation
                    Case 0
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificInternalEnergy = GetSpecificInternalEnergy(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificInternalEnergy = GetSpecificInternalEnergy(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                    Case 1
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        GetSpecificInternalEnergy = GetSpecificInternalEnergy(stateSaturation, 2, PVal, TVal, Dval, Qual)
                    Case Else
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificInternalEnergy(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificInternalEnergy(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        HoldVal2 = GetSpecificInternalEnergy(stateSaturation, 2, PVal, TVal, Dval, Qual)

                        GetSpecificInternalEnergy = HoldVal + Qual * (HoldVal2 - HoldVal)
                End Select

            Case 5
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                TauVal = 1000 / TVal
                GetSpecificInternalEnergy = TauVal * GetGammaTau(Region, PiVal, TauVal) - PiVal * GetGammaPi(Region, PiVal, TauVal)
        End Select
    End Function

    ''' <summary>
    ''' Returns delta*phi_delta, the ratio p/(rho*R*T), for region 3 only, not a pressure in MPa.
    ''' Regions 1, 2, 4, 5 and any other number leave the result at its default 0. PVal,
    ''' stateSaturation and Qual are never read.
    ''' </summary>
    Private Function GetSpecificPressure(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double

        ' Returns the specific pressure (region 3 only).
        ' Inputs: the region, pressure, temperature (or density) and quality (if in region 4)
        ' Units:  Pval in MPa, Tval in K, Dval in kg/m^3, Qual is dimensionless
        If EXE_Mode Then On Error Resume Next
        Dim TauVal As Double        'Value for reduced temperature TauVal = TstarX / TVal
        Dim DeltaVal As Double      'Value for reduced density DeltaVal = DVal / DstarX

        Select Case Region
            Case 1, 2, 4, 5

            Case 3
                Call SetRegionInterpValues(Region, 0)
                TauVal = 647.096 / TVal
                DeltaVal = Dval / 322
                GetSpecificPressure = DeltaVal * GetPhiDelta(Region, TauVal, DeltaVal)
        End Select
    End Function

    ''' <summary>
    ''' Computes reduced entropy s/R as tau times the first tau derivative minus the function value
    ''' itself. That function is gamma for regions 1, 2 and 5 and phi for region 3; region 4 is
    ''' handled as in the other property functions.
    ''' </summary>
    Private Function GetSpecificEntropy(ByRef stateSaturation As Integer, ByRef Region As Integer, ByRef PVal As Double, ByRef TVal As Double, ByRef Dval As Double, ByRef Qual As Double) As Double
        ' Returns the specific entropy, s.
        ' Inputs: the region, pressure, temperature (or density) and quality (if in region 4)
        ' Units:  Pval in MPa, Tval in K, Dval in kg/m^3, Qual is dimensionless
        If EXE_Mode Then On Error Resume Next
        Dim PiVal As Double         'Val for reduced pressure PiVal = PVal / PStarX
        Dim TauVal As Double        'Value for reduced temperature TauVal = TstarX / TVal
        Dim DeltaVal As Double      'Value for reduced density DeltaVal = DVal / DstarX
        Dim RegionTemp As Integer
        Dim HoldVal As Double
        Dim HoldVal2 As Double

        Select Case Region
            Case 1
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / PStar1
                TauVal = 1386 / TVal
                GetSpecificEntropy = TauVal * GetGammaTau(Region, PiVal, TauVal) - GetGamma(Region, PiVal, TauVal)

            Case 2
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                TauVal = 540 / TVal
                GetSpecificEntropy = TauVal * GetGammaTau(Region, PiVal, TauVal) - GetGamma(Region, PiVal, TauVal)

            Case 3
                Call SetRegionInterpValues(Region, 0)
                TauVal = 647.096 / TVal
                DeltaVal = Dval / 322

                GetSpecificEntropy = TauVal * GetPhiTau(Region, TauVal, DeltaVal) - GetPhi(Region, TauVal, DeltaVal)

            Case 4
                Select Case stateSaturation
                    Case 0
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificEntropy = GetSpecificEntropy(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            GetSpecificEntropy = GetSpecificEntropy(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                    Case 1
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        GetSpecificEntropy = GetSpecificEntropy(stateSaturation, 2, PVal, TVal, Dval, Qual)
                    Case Else
                        If TVal <= T1max Then
                            RegionTemp = 1
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificEntropy(stateSaturation, 1, PVal, TVal, Dval, Qual)
                        Else
                            RegionTemp = 3
                            Call SetRegionInterpValues(RegionTemp, 0)
                            HoldVal = GetSpecificEntropy(stateSaturation, 3, PVal, TVal, Dval, Qual)
                        End If
                        RegionTemp = 2
                        Call SetRegionInterpValues(RegionTemp, 0)
                        HoldVal2 = GetSpecificEntropy(stateSaturation, 2, PVal, TVal, Dval, Qual)

                        GetSpecificEntropy = HoldVal + Qual * (HoldVal2 - HoldVal)
                End Select

            Case 5
                Call SetRegionInterpValues(Region, 0)
                PiVal = PVal / 1
                TauVal = 1000 / TVal
                GetSpecificEntropy = TauVal * GetGammaTau(Region, PiVal, TauVal) - GetGamma(Region, PiVal, TauVal)

        End Select
    End Function

#End Region

#Region "Private Utility Routines"
    ''' <summary>
    ''' Multiplies a formulation-unit value by a factor chosen by PropType. Types 8 and 17, and any
    ''' number not listed (such as 5 or 9 to 11), come back unchanged. Inputs and outputs are
    ''' Single, so results keep single precision even though the factors carry more digits.
    ''' </summary>
    Private Function GetASME97ResultsInUserUnits(ByRef PropVal As Single, ByRef PropType As Integer) As Single
        ' Routine to convert property values from formulation units (used to derive the formulation) to user's units
        GetASME97ResultsInUserUnits = PropVal
        Select Case PropType
            Case 1
                ' Example: 1 MPa becomes 145.0377 psi.
                GetASME97ResultsInUserUnits = PropVal * 145.0377 ' Pressure: MPa --> psi
            Case 2
                ' Kelvin times 1.8 gives degrees Rankine; no offset is added, so the result is
                ' absolute, not Fahrenheit.
                GetASME97ResultsInUserUnits = PropVal * 1.8 ' Temperature T
            Case 4
                GetASME97ResultsInUserUnits = PropVal * 0.06242796548856326 ' Density: kg/m3 --> lb/ft3
            Case 3, 7 ' Specific energy: kJ/kg --> Btu/lb
                ' Converts kJ to Btu, then per kg to per lb. For example, 100 kJ/kg gives
                ' 100*0.94845/2.204623, about 43.02 Btu/lb.
                GetASME97ResultsInUserUnits = PropVal * 0.9484516526770049 / 2.204623
            Case 6, 14, 15 ' Entropy, specific heat capacity: kJ/kg.K --> Btu/lb.R
                ' The energy factor, divided once more by 1.8 to turn per K into per R.
                GetASME97ResultsInUserUnits = PropVal * 0.9484516526770049 / 2.204623 / 1.8
            Case 13 ' Pa-s --> lb/ft-s
                GetASME97ResultsInUserUnits = PropVal * 0.6719690688969898
            Case 12 ' W/m-K --> Btu/hr-ft-F
                ' Btu per second is multiplied by 3600 for per hour, then divided by 1.8 per
                ' degree and by 3.28084 per foot. 1 W/m-K comes out near 0.578 Btu/hr-ft-F.
                GetASME97ResultsInUserUnits = PropVal * 0.0009484516526770049 * 3600 / 1.8 / 3.28084
            Case 16 ' m --> ft
                GetASME97ResultsInUserUnits = PropVal * 3.28084
            Case 8 'Surface Tension remains at N/m
                GetASME97ResultsInUserUnits = PropVal
            Case 17 'Vapor Quality stays dimensionless
                GetASME97ResultsInUserUnits = PropVal
        End Select
    End Function
#End Region

#Region "Nondimensional Thermodynamic Properties - Reg 1, 2, 3, 4 and 5"

    ''' <summary>
    ''' Returns the first tau derivative of gamma for regions 1, 2 and 5; other region numbers give
    ''' 0, which is also cached. The last region, PiVal, TauVal and result are kept in statics, so
    ''' an identical repeat call skips the sums. The cache key does not record which coefficients
    ''' are loaded, so each region number must always map to the same coefficient set.
    ''' </summary>
    Private Function GetGammaTau(ByRef CurrentRegion As Integer, ByRef PiVal As Double, ByRef TauVal As Double) As Double
        'Hold val3 and hold val 2 are the current value of TauVal and PiVal
        ' We get a big performance gain by checking if the values have already been calculated
        Static HoldVal3x As Integer
        ' HoldVal3x holds the last region, HoldVal2x the last PiVal, HoldVal3 the last TauVal and
        ' HoldVal4 the result.
        Static HoldVal2x As Double
        Static HoldVal3 As Double
        Static HoldVal4 As Double
        ' Exact Double equality is tested, so a value that differs in the last bit recomputes.
        ' Only one entry is kept, so alternating regions recomputes every time. The statics are
        ' shared by every caller.
        If CurrentRegion = HoldVal3x And PiVal = HoldVal2x And TauVal = HoldVal3 Then
            GetGammaTau = HoldVal4
            Exit Function
        Else
            Dim IdealSum As Double
            Dim ResidualSum As Double
            Dim m As Integer
            Select Case CurrentRegion
                Case 1
                    GetGammaTau = 0
                    For m = 1 To NumInterpValues
                        ' Each region 1 term is the tau derivative of n*(7.1 - pi)^I*(tau -
                        ' 1.222)^J.
                        GetGammaTau = GetGammaTau + SmallN(m) * (7.1 - PiVal) ^ CapI(m) * CapJ(m) * (TauVal - 1.222) ^ (CapJ(m) - 1)
                    Next
                Case 2
                    IdealSum = 0
                    ' The ideal part of regions 2 and 5 depends on tau only and sums over its own
                    ' arrays, with NumInterpValuesIdeal terms.
                    For m = 1 To NumInterpValuesIdeal
                        IdealSum = IdealSum + SmallNIdeal(m) * CapJIdeal(m) * (TauVal) ^ (CapJIdeal(m) - 1)
                    Next
                    ResidualSum = 0
                    For m = 1 To NumInterpValues
                        ' Region 2 residual terms use (tau - 0.5); region 5 below uses tau
                        ' unshifted.
                        ResidualSum = ResidualSum + SmallN(m) * (PiVal) ^ CapI(m) * CapJ(m) * (TauVal - 0.5) ^ (CapJ(m) - 1)
                    Next
                    GetGammaTau = IdealSum + ResidualSum
                Case 5
                    IdealSum = 0
                    For m = 1 To NumInterpValuesIdeal
                        IdealSum = IdealSum + SmallNIdeal(m) * CapJIdeal(m) * (TauVal) ^ (CapJIdeal(m) - 1)
                    Next
                    ResidualSum = 0
                    For m = 1 To NumInterpValues
                        ResidualSum = ResidualSum + SmallN(m) * (PiVal) ^ CapI(m) * CapJ(m) * (TauVal) ^ (CapJ(m) - 1)
                    Next
                    GetGammaTau = IdealSum + ResidualSum
            End Select
            GetGammaTau = GetGammaTau
            ' The cache is refreshed only after a full computation; the early-exit path leaves it
            ' as it is.
            HoldVal3x = CurrentRegion
            HoldVal2x = PiVal
            HoldVal3 = TauVal
            HoldVal4 = GetGammaTau
        End If
    End Function

    ''' <summary>
    ''' Returns the first tau derivative of phi for region 3 only, and 0 for any other region. The
    ''' loop starts at m = 2, so the first coefficient adds nothing to this derivative. Nothing is
    ''' cached.
    ''' </summary>
    Private Function GetPhiTau(ByRef CurrentRegion As Integer, ByRef TauVal As Double, ByRef DeltaVal As Double) As Double
        Select Case CurrentRegion
            Case 3
                Dim m As Integer
                GetPhiTau = 0
                For m = 2 To NumInterpValues
                    GetPhiTau = GetPhiTau + SmallN(m) * (DeltaVal) ^ CapI(m) * CapJ(m) * (TauVal) ^ (CapJ(m) - 1)
                Next
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' Second tau derivative of gamma, with the same single-entry cache and region rules as
    ''' GetGammaTau but its own separate statics.
    ''' </summary>
    Private Function GetGammaTauTau(ByRef CurrentRegion As Integer, ByRef PiVal As Double, ByRef TauVal As Double) As Double
        Static HoldVal5x As Integer
        Static HoldVal6x As Double
        Static HoldVal6 As Double
        Static HoldVal7 As Double

        If CurrentRegion = HoldVal5x And PiVal = HoldVal6x And TauVal = HoldVal6 Then
            GetGammaTauTau = HoldVal7
            Exit Function
        Else
            Dim IdealSum As Double
            Dim ResidualSum As Double
            Dim m As Integer
            Select Case CurrentRegion
                Case 1
                    GetGammaTauTau = 0
                    For m = 1 To NumInterpValues
                        ' The J*(J - 1) factor zeroes every term with J of 0 or 1, whatever the
                        ' negative exponent on (tau - 1.222) would give.
                        GetGammaTauTau = GetGammaTauTau + SmallN(m) * (7.1 - PiVal) ^ CapI(m) * CapJ(m) * (CapJ(m) - 1) * (TauVal - 1.222) ^ (CapJ(m) - 2)
                    Next
                Case 2
                    IdealSum = 0
                    For m = 1 To NumInterpValuesIdeal
                        ' The ideal part of regions 2 and 5 depends on tau only, as in
                        ' GetGammaTau.
                        IdealSum = IdealSum + SmallNIdeal(m) * CapJIdeal(m) * (CapJIdeal(m) - 1) * (TauVal) ^ (CapJIdeal(m) - 2)
                    Next
                    ResidualSum = 0
                    For m = 1 To NumInterpValues
                        ResidualSum = ResidualSum + SmallN(m) * (PiVal) ^ CapI(m) * CapJ(m) * (CapJ(m) - 1) * (TauVal - 0.5) ^ (CapJ(m) - 2)
                    Next
                    GetGammaTauTau = IdealSum + ResidualSum
                Case 5
                    IdealSum = 0
                    For m = 1 To NumInterpValuesIdeal
                        IdealSum = IdealSum + SmallNIdeal(m) * CapJIdeal(m) * (CapJIdeal(m) - 1) * (TauVal) ^ (CapJIdeal(m) - 2)
                    Next
                    ResidualSum = 0
                    For m = 1 To NumInterpValues
                        ResidualSum = ResidualSum + SmallN(m) * (PiVal) ^ CapI(m) * CapJ(m) * (CapJ(m) - 1) * (TauVal) ^ (CapJ(m) - 2)
                    Next
                    GetGammaTauTau = IdealSum + ResidualSum
            End Select

            GetGammaTauTau = GetGammaTauTau
            HoldVal5x = CurrentRegion
            HoldVal6x = PiVal
            HoldVal6 = TauVal
            HoldVal7 = GetGammaTauTau

        End If
    End Function

    ''' <summary>
    ''' Second tau derivative of phi for region 3, again skipping the first coefficient, and not
    ''' cached.
    ''' </summary>
    Private Function GetPhiTauTau(ByRef CurrentRegion As Integer, ByRef TauVal As Double, ByRef DeltaVal As Double) As Double
        Select Case CurrentRegion
            Case 3
                Dim m As Integer
                GetPhiTauTau = 0
                For m = 2 To NumInterpValues
                    GetPhiTauTau = GetPhiTauTau + SmallN(m) * (DeltaVal) ^ CapI(m) * CapJ(m) * (CapJ(m) - 1) * (TauVal) ^ (CapJ(m) - 2)
                Next
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' Second pi derivative of gamma. ResidualOnly drops the ideal part -1/pi^2 for regions 2 and 5
    ''' and has no effect for region 1. The flag is part of the cache key, so True and False calls
    ''' for one state never share a result.
    ''' </summary>
    Private Function GetGammaPiPi(ByRef CurrentRegion As Integer, ByRef PiVal As Double, ByRef TauVal As Double, Optional ByRef ResidualOnly As Boolean = False) As Double
        Static HoldVal8x As Integer
        Static HoldVal9x As Double
        Static HoldVal9 As Double
        Static HoldVal16x As Boolean
        Static HoldVal10 As Double


        If CurrentRegion = HoldVal8x And PiVal = HoldVal9x And TauVal = HoldVal9 And ResidualOnly = HoldVal16x Then
            GetGammaPiPi = HoldVal10
            Exit Function
        Else
            Dim IdealSum As Double
            Dim ResidualSum As Double
            Dim m As Integer
            Select Case CurrentRegion
                Case 1
                    GetGammaPiPi = 0
                    For m = 1 To NumInterpValues
                        GetGammaPiPi = GetGammaPiPi + SmallN(m) * CapI(m) * (CapI(m) - 1) * (7.1 - PiVal) ^ (CapI(m) - 2) * (TauVal - 1.222) ^ (CapJ(m))
                    Next
                Case 2
                    ' Example: at PiVal 2 the ideal part is -0.25; at PiVal 0 it is negative
                    ' infinity, since Double division by zero raises no error.
                    IdealSum = (-1) / (PiVal ^ 2)
                    ResidualSum = 0
                    For m = 1 To NumInterpValues

                        ResidualSum = ResidualSum + SmallN(m) * CapI(m) * (CapI(m) - 1) * (PiVal) ^ (CapI(m) - 2) * (TauVal - 0.5) ^ (CapJ(m))
                    Next
                    ' Regions 2 and 5 both use this choice, and callers pass True when the ideal
                    ' term is already written out as the 1 terms of their formulas.
                    If ResidualOnly Then
                        GetGammaPiPi = ResidualSum
                    Else
                        GetGammaPiPi = IdealSum + ResidualSum
                    End If
                Case 5
                    IdealSum = (-1) / (PiVal ^ 2)
                    ResidualSum = 0
                    For m = 1 To NumInterpValues
                        ResidualSum = ResidualSum + SmallN(m) * CapI(m) * (CapI(m) - 1) * (PiVal) ^ (CapI(m) - 2) * (TauVal) ^ (CapJ(m))
                    Next
                    If ResidualOnly Then
                        GetGammaPiPi = ResidualSum
                    Else
                        GetGammaPiPi = IdealSum + ResidualSum
                    End If
            End Select

            GetGammaPiPi = GetGammaPiPi
            HoldVal8x = CurrentRegion
            HoldVal9x = PiVal
            HoldVal9 = TauVal
            HoldVal16x = ResidualOnly
            HoldVal10 = GetGammaPiPi
        End If
    End Function

#End Region
#End Region

End Module
