' Each function maps a unit name to a Single multiplier that turns a value in that unit into a
' fixed base unit: cubic feet, square feet, feet per second, feet per second squared, hr-R/Btu,
' lbm/ft3, lbm-ft2, lbm/s-ft, lbm/s or psia, each of which returns 1. Option Compare Text makes
' every Select Case match ignore letter case. An unrecognised name reports the quantity type
' through ShowUnitsConversionErrorMessage and returns 1. Only the mass-flow function reads shared
' state, taking gas densities from the pipe and junction arrays.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units_Mod

    Friend Function Convert_To_Feet_Cubed(ByVal Units As String) As Single
        ' Trimming lets names padded with spaces still match. Units is passed ByVal, so the
        ' caller's string is left as it was. A Nothing argument fails here, before any matching.
        Units = Units.Trim

        ' Because of Option Compare Text, "GAL", "Gal" and "gal" all hit the same Case.
        Select Case Units

            'volume units
            Case "acre-ft" : Return 43560
            ' The caller multiplies by the result. For example, 10 barrels × 5.614426 = 56.14426
            ' ft3.
            Case "barrels" : Return 5.614426
            Case "cm3" : Return 3.531467E-05
            Case "feet3" : Return 1
            Case "gal" : Return 0.1336806
            Case "gal-UK" : Return 0.1605504
            Case "inches3" : Return 0.00057870365
            Case "liter" : Return 3.531467E-02
            Case "meters3" : Return 35.31467
            ' A millilitre equals a cubic centimetre, so "ml" and "cm3" share one factor.
            Case "ml" : Return 3.531467E-05
            Case "mm3" : Return 0.00000003531467

            ' Returning 1 after the message leaves the caller's value unchanged in its original
            ' unit, so the conversion carries on instead of stopping.
            Case Else
                ShowUnitsConversionErrorMessage("volume", Units)
                Return 1
        End Select
    End Function

    Friend Function Convert_To_Feet_Squared(ByVal Units As String) As Single
        Units = Units.Trim

        Select Case Units

            ' Area factors are squares of the length factors. For example, 0.0328084² ≈
            ' 0.0010763911 ft2 per cm2.
            Case "cm2" : Return 0.0010763911
            Case "feet2" : Return 1
            Case "inches2" : Return 0.006944444
            Case "meters2" : Return 10.763911
            Case "mm2" : Return 0.000010763911
            Case Else
                ShowUnitsConversionErrorMessage("area", Units)
                Return 1
        End Select
    End Function

    Friend Function Convert_to_FPS(ByVal Units As String) As Single
        Units = Units.Trim

        Select Case Units

            Case "cm/sec" : Return 0.0328084
            Case "cm/min" : Return 0.00054680667
            ' The product 0.9113444 × 0.00001 = 9.113444E-06, which is the cm/sec factor 0.0328084
            ' divided by 3600 seconds per hour.
            Case "cm/hr" : Return 0.9113444 * 0.00001
            Case "feet/sec" : Return 1
            Case "feet/min" : Return 0.016666668
            Case "feet/hr" : Return 0.00027777778
            Case "feet/day" : Return 0.000011574074
            Case "km/sec" : Return 3280.84
            Case "km/min" : Return 54.680668
            Case "km/hr" : Return 0.91134447
            Case "km/day" : Return 0.037972685
            Case "miles/hr" : Return 1.4666667
            Case "miles/day" : Return 0.06111111
            Case "meters/sec" : Return 3.28084
            Case "meters/min" : Return 0.054680668
            Case "meters/hr" : Return 0.0009113444
            Case "meters/day" : Return 0.000037972684
            Case "inches/sec" : Return 0.08333333
            Case "inches/min" : Return 0.0013888888
            Case Else
                ShowUnitsConversionErrorMessage("velocity", Units)
                Return 1
        End Select
    End Function

    Friend Function Convert_To_ft_p_sec2(ByVal Units As String) As Single
        Units = Units.Trim

        Select Case Units

            Case "cm/sec2" : Return 0.0328084
            Case "cm/min2" : Return 0.0000091134444
            Case "feet/sec2" : Return 1
            Case "feet/min2" : Return 0.00027777778
            Case "meters/sec2" : Return 3.28084
            Case "meters/min2" : Return 0.00091134444
            Case "inches/sec2" : Return 0.08333333
            ' The product 2.3148148E-05 is the inches/sec2 factor 0.08333333 divided by 3600,
            ' since 1 min² = 3600 s².
            Case "inches/min2" : Return 2.3148148 * 0.00001
            Case Else
                ShowUnitsConversionErrorMessage("acceleration", Units)
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' This function has no access modifier, so as a member of a Module it is Public rather than
    ''' Friend like its neighbours.
    ''' </summary>
    Function Convert_To_hr_R_p_Btu(ByVal Units As String) As Single
        Units = Units.Trim

        Select Case Units

            Case "hr-R/Btu" : Return 1
            Case "s-R/Btu" : Return 0.00027777778
            Case "K/kW" : Return 6832.188
            ' K/W is 1000 times the K/kW factor, because one kW is 1000 W.
            Case "K/W" : Return 6832188

            Case Else
                ShowUnitsConversionErrorMessage("thermal resistance", Units)
                Return 1
        End Select
    End Function

    Friend Function Convert_To_lbm_ft3(ByVal Units As String) As Single
        Units = Units.Trim

        Select Case Units

            ' Several names in one Case share one factor.
            Case "gram/cm3", "g/cm3" : Return 62.427967
            Case "gram/liter" : Return 0.062427964
            Case "kg/cm3" : Return 62427.965
            Case "kg/liter" : Return 62.427967
            Case "kg/m3" : Return 0.0624279654885633
            Case "lbm/ft3" : Return 1
            Case "lbm/gal" : Return 7.480517
            Case "lbm/in3" : Return 1728
            Case "S.G. water", "S.G." : Return 62.375
            ' Unlike the other cases, this one returns a named constant rather than a literal.
            Case "S.G. air" : Return SGAIR_TO_LBMFT3 'SRM 6551
            Case "slug/ft3" : Return 32.17404

            Case Else
                ShowUnitsConversionErrorMessage("density", Units)
                Return 1
        End Select
    End Function

    Friend Function Convert_To_lbm_ft2(ByVal Units As String) As Single
        Units = Units.Trim

        Select Case Units

            Case "kg-m2" : Return 23.730366
            Case "lbm-ft2" : Return 1
            Case "lbm-in2" : Return 0.006944444
            Case Else
                ShowUnitsConversionErrorMessage("inertia", Units)
                Return 1
        End Select
    End Function

    Friend Function Convert_To_lbm_p_sec_ft(ByVal Units As String) As Single
        Units = Units.Trim

        Select Case Units

            ' Centipoise is poise divided by 100: 0.067197 / 100 = 0.00067197.
            Case "centipoise" : Return 0.00067197
            Case "kg/sec-cm" : Return 67.19691
            Case "kg/sec-m" : Return 0.67196906
            Case "kg/sec-mm" : Return 671.96906
            Case "lbf-hr/ft2" : Return 115826.55
            Case "lbf-hr/in2" : Return 16679024
            Case "lbf-s/ft2" : Return 32.17404
            Case "lbf-s/in2" : Return 4633.062
            Case "lbm/hr-ft" : Return 0.00027777778
            Case "lbm/hr-in" : Return 0.0033333334
            Case "lbm/s-ft" : Return 1
            Case "lbm/s-in" : Return 12.000001
            ' One Pa-sec equals one kg/(m·s), so this factor is the same as the kg/sec-m factor.
            Case "Pa-sec" : Return 0.67196906
            Case "poise" : Return 0.067197
            Case Else
                ShowUnitsConversionErrorMessage("viscosity", Units)
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Both index arguments default to -1. Only a positive index selects a source for the gas
    ''' densities.
    ''' </summary>
    Friend Function Convert_To_lbm_s(ByVal Units As String,
                            Optional ByVal PipeIndex As Integer = -1,
                            Optional ByVal JctIndex As Integer = -1) As Single
        Units = Units.Trim

        Dim STPDensity As Single
        Dim NormalDensity As Single
        ' A pipe index takes precedence. The junction index is looked at only when no positive
        ' pipe index is given.
        If PipeIndex > 0 Then
            STPDensity = PipeObj(PipeIndex).OutputSTPDensity 'P7215
            NormalDensity = PipeObj(PipeIndex).OutputNormalDensity 'SRM 7595
        ElseIf JctIndex > 0 Then
            ' A junction takes its densities from the pipe held in PipeIndex(1). This reassigns
            ' only the local ByVal copy of PipeIndex.
            PipeIndex = JctObj(JctIndex).PipeIndex(1)
            If PipeIndex > 0 Then
                STPDensity = PipeObj(PipeIndex).OutputSTPDensity 'P7215
                NormalDensity = PipeObj(PipeIndex).OutputNormalDensity 'SRM 7595
            End If
        End If
        ' If either density is not positive, both are replaced by the defaults, so the pair always
        ' comes from the same source. This case also covers calls that give no index, where both
        ' densities are still 0.
        If STPDensity <= 0 OrElse NormalDensity <= 0 Then
            STPDensity = STP_DENSITY
            NormalDensity = NORMAL_DENSITY
        End If

        ' The densities are found before matching, even for fixed-factor units that do not use
        ' them.
        Select Case Units

            Case "gram/sec" : Return 0.002204623
            Case "gram/min" : Return 0.000036743717
            Case "kg/sec" : Return 2.204623
            Case "kg/min" : Return 0.036743715
            Case "kg/hr" : Return 0.0006123953
            Case "kg/day" : Return 0.00002551647
            Case "lbm/sec" : Return 1
            Case "lbm/min" : Return 0.01666667
            Case "lbm/hr" : Return 0.0002777778
            Case "lbm/day" : Return 0.00001157407
            Case "m-ton/sec" : Return 2204.623
            Case "m-ton/min" : Return 36.743717
            Case "m-ton/hr" : Return 0.6123953
            Case "m-ton/day" : Return 0.025516469

            ' Normal density in lbm/ft3 × (1/3600) gives lbm/s per Ncfh, and dividing by 0.000001
            ' scales that to millions. For example, a density of 0.05 gives 0.05 / 3600 ×
            ' 1,000,000 ≈ 13.89.
            Case "MMNcfh" : Return NormalDensity * (1# / 3600#) / 0.000001 'SRM 7595
            Case "MMNcfd" : Return NormalDensity * (1# / 86400#) / 0.000001
            ' This applies the same KGPM3_TO_LBMFT3 and KGPH_TO_LBMPS pair as the Nm3/h case
            ' below, then scales by a million.
            Case "MMNm3/h" : Return NormalDensity / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS / 0.000001
            Case "MMNm3/d" : Return NormalDensity / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS / 0.000001

            Case "MMscfh" : Return STPDensity * (1# / 3600#) / 0.000001 ' P7215
            Case "MMscfd" : Return STPDensity * (1# / 86400#) / 0.000001 ' P7215
            Case "MMsm3/h" : Return STPDensity / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS / 0.000001 ' P7215
            Case "MMsm3/d" : Return STPDensity / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS / 0.000001 ' P7215

            ' A cubic foot per second times a density in lbm/ft3 already gives lbm/s, so the
            ' density itself is the factor.
            Case "Ncfs" : Return NormalDensity ' converting Nft3 is done by using the normal density
            Case "Ncfm" : Return NormalDensity / 60
            Case "Ncfh" : Return NormalDensity / 3600
            Case "Ncfd" : Return NormalDensity / 86400
            'SRM 6551
            Case "Nm3/s" : Return NormalDensity / KGPM3_TO_LBMFT3 * 2.204623
            Case "Nm3/m" : Return NormalDensity / KGPM3_TO_LBMFT3 * KGPM_TO_LBMPS
            Case "Nm3/h" : Return NormalDensity / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS
            Case "Nm3/d" : Return NormalDensity / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS
            ' The scf family mirrors the Ncf family. The two differ only in using STPDensity
            ' instead of NormalDensity.
            Case "scfs" : Return STPDensity ' converting scf is done by using the stp density
            'SRM 6551
            Case "scfh" : Return STPDensity / 3600 ' P7215
            Case "scfm" : Return STPDensity / 60 ' P7215
            Case "scfd" : Return STPDensity / 86400 ' P7215
            Case "sm3/s" : Return STPDensity / KGPM3_TO_LBMFT3 * 2.204623 ' P7215
            Case "sm3/m" : Return STPDensity / KGPM3_TO_LBMFT3 * KGPM_TO_LBMPS ' P7215
            Case "sm3/h" : Return STPDensity / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS ' P7215
            Case "sm3/d" : Return STPDensity / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS ' P7215

            ' One slug is 32.17404 lbm, the same figure used for slug/ft3 and lbf-s/ft2.
            Case "slug/sec" : Return 32.17404
            Case "slug/min" : Return 0.536234
            Case "slug/hr" : Return 0.008937233
            Case "slug/day" : Return 0.00037238473
            ' "ton" is taken as 2000 lbm, which is separate from "m-ton" at 2204.623 lbm.
            Case "ton/sec" : Return 2000
            Case "ton/min" : Return 33.33333
            Case "ton/hr" : Return 0.5555556
            Case "ton/day" : Return 0.023148147

            Case Else
                ShowUnitsConversionErrorMessage("mass flow rate", Units)
                Return 1
        End Select
    End Function

    'keep for vsc3v8.3 - not used in code
    Function Convert_To_psiaOLD(ByVal Units As String) As Single
        ' The factors are pure multipliers with no offset. So "psi", "psia" and "psid" all return
        ' 1, and no atmospheric pressure is added for gauge readings. For example, 2 bar ×
        ' 14.50377 = 29.00754.
        Units = Units.Trim

        Select Case Units

            Case "atm" : Return 14.69598
            Case "bar" : Return 14.50377
            Case "cm H2O std." : Return 0.0142229535
            Case "dyn/cm2" : Return 1.450377 * 0.00001
            Case "ft. H2O std." : Return 0.4335275
            Case "in. H2O std." : Return 0.0361263
            Case "in. Hg" : Return 0.4911548
            Case "kg/cm2" : Return 14.2223
            Case "kPa" : Return 0.1450377
            Case "mbar" : Return 0.01450377
            Case "mm Hg" : Return 0.01933678
            Case "m H2O std." : Return 1.4222953
            Case "mm H2O std." : Return 0.0014222953
            Case "MPa" : Return 145.0377
            Case "Pascals" : Return 0.1450377 * 0.001
            Case "psid" : Return 1
            Case "psi" : Return 1
            Case "psia" : Return 1
            ' A pound per square foot is 1/144 psi. The absolute and differential variants use the
            ' same factor.
            Case "psf" : Return 0.006944444
            Case "psfa" : Return 0.006944444
            Case "psfd" : Return 0.006944444
            Case Else
                ShowUnitsConversionErrorMessage("pressure", Units)
                Return 1
        End Select
    End Function

End Module
