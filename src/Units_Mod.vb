' Converts engineering quantities between display units and internal base units such as feet, ft3,
' seconds, lbm, psi and Btu/s. Constants named X_TO_Y multiply a value in X to give Y, and
' GetConversionFactor picks a Convert_To_* routine by unit-family index and divides the two
' per-unit results. ConvertValue sends pressure and temperature to their own routines, because
' GetConversionFactor rejects families 6 and 7 and those conversions are not pure ratios. The
' UnitFamily array uses the same family numbers and supplies base units and active flags. Option
' Compare Text makes every unit-name comparison with = or Select Case here case-insensitive, but
' String.IndexOf stays case-sensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports CodeBase.GlobalDeclarations
Imports CodeBase.Common_Mod

Partial Module Units_Mod

#Region "    Global Constants"

    Friend UnitsConversionMessageForm As General_RadioButtons_Form
    ''' <summary>
    ''' Standard gravity in ft/s²; the same number appears as SLUG_TO_LBM and LBFSPFT2_TO_LBMPSFT
    ''' because one slug is 32.17404 lbm.
    ''' </summary>
    Friend Const ONE_G As Double = 32.17404
    Friend Const ONE_G_SI As Double = 9.81
    ''' <summary>
    ''' Indexed by family number 0 to NUM_UNITS, the same numbers the Select Case blocks below
    ''' switch on; each entry carries the family's base unit, status and unit list.
    ''' </summary>
    Friend UnitFamily() As UnitFamily_Cls
    ''' <summary>
    ''' Multiply a value in the first unit by the constant to get the second, e.g. 2 m × 3.28084 =
    ''' 6.56168 ft; divide by it to go back.
    ''' </summary>
    Friend Const M_TO_FT As Double = 3.28084
    Private Const KM_TO_FT As Double = 3280.84
    Private Const CM_TO_FT As Double = 0.0328084
    Friend Const MM_TO_FT As Double = 0.00328084
    Friend Const IN_TO_FT As Double = 0.08333333
    Friend Const MI_TO_FT As Double = 5280
    Private Const MICROIN_TO_FT As Double = 8.333333E-08
    Private Const MICRON_TO_FT As Double = 3.2808400000000003E-06
    Private Const M3_TO_FT3 As Double = 35.31467
    Private Const CM3_TO_FT3 As Double = 3.531467E-05
    Private Const MM3_TO_FT3 As Double = 3.531467E-08
    Private Const L_TO_FT3 As Double = 0.03531467
    Private Const IN3_TO_FT3 As Double = 0.0005787037
    Private Const GAL_TO_FT3 As Double = 0.1336806
    Private Const BAR_TO_FT3 As Double = 5.614426
    Private Const ACREFT_TO_FT3 As Double = 43560
    Friend Const M3_TO_DM3 As Double = 1000
    Friend Const MIN_TO_SEC As Double = 60
    Friend Const HR_TO_SEC As Double = 3600
    Private Const DAY_TO_SEC As Double = 86400
    Private Const MS_TO_SEC As Double = 0.001
    Private Const YEAR_TO_SEC As Double = 31536000
    Private Const HR_TO_MIN As Double = 60
    Private Const DAY_TO_HR As Double = 24
    Private Const YEAR_TO_HR As Double = 8760
    ''' <summary>
    ''' The per-minute, per-hour and per-day factors are the base factor divided by 60, 3600 or
    ''' 86400; for example MPM_TO_FPS is 3.28084 / 60 = 0.0546807 and FPH_TO_FPS is 1 / 3600.
    ''' </summary>
    Private Const FPM_TO_FPS As Double = 0.016666666666666666
    Private Const FPH_TO_FPS As Double = 0.0002777777777777778
    Private Const FPD_TO_FPS As Double = 1.1574074074074073E-05
    Private Const INPS_TO_FPS As Double = 0.08333333
    Private Const INPM_TO_FPS As Double = 0.0013888888333333333
    Private Const MIPH_TO_FPS As Double = 1.4666666666666666
    Private Const MIPD_TO_FPS As Double = 0.06111111111111111
    Friend Const MPS_TO_FPS As Double = 3.28084
    Private Const MPM_TO_FPS As Double = 0.05468066666666667
    Private Const MPH_TO_FPS As Double = 0.0009113444444444445
    Private Const MPD_TO_FPS As Double = 3.797268518518518E-05
    Private Const KMPS_TO_FPS As Double = 3280.84
    Private Const KMPM_TO_FPS As Double = 54.68066666666667
    Private Const KMPH_TO_FPS As Double = 0.9113444444444445
    Private Const KMPD_TO_FPS As Double = 0.037972685185185186
    Private Const CMPS_TO_FPS As Double = 0.0328084
    Private Const CMPM_TO_FPS As Double = 0.0005468066666666667
    Private Const CMPH_TO_FPS As Double = 9.113444444444446E-06
    Private Const F3PM_TO_FT3PS As Double = 0.016666666666666666
    Private Const F3PH_TO_FT3PS As Double = 0.0002777777777777778
    Private Const F3PD_TO_FT3PS As Double = 1.1574074074074073E-05
    Private Const M3PS_TO_FT3PS As Double = 35.31467
    Private Const M3PM_TO_FT3PS As Double = 0.5885778333333334
    Private Const M3PH_TO_FT3PS As Double = 0.009809630555555556
    Private Const M3PD_TO_FT3PS As Double = 0.00040873460648148147
    Private Const CM3PS_TO_FT3PS As Double = 3.531467E-05
    Private Const CM3PM_TO_FT3PS As Double = 5.885778333333333E-07
    Private Const CM3PH_TO_FT3PS As Double = 9.809630555555555E-09
    Private Const MM3PS_TO_FT3PS As Double = 3.531467E-08
    Private Const MM3PM_TO_FT3PS As Double = 5.885778333333333E-10
    Private Const MM3PH_TO_FT3PS As Double = 9.809630555555556E-12
    Private Const LPS_TO_FT3PS As Double = 0.03531467
    Private Const LPM_TO_FT3PS As Double = 0.0005885778333333333
    Private Const LPH_TO_FT3PS As Double = 9.809630555555555E-06
    Private Const IN3PS_TO_FT3PS As Double = 0.0005787037
    Private Const IN3PM_TO_FT3PS As Double = 9.645061666666666E-06
    Private Const IN3PH_TO_FT3PS As Double = 1.6075102777777779E-07
    Private Const GPS_TO_FT3PS As Double = 0.1336806
    ''' <summary>
    ''' Gallons per minute: GAL_TO_FT3 / 60 = 0.1336806 / 60 = 0.00222801 ft3/s.
    ''' </summary>
    Friend Const GPM_TO_FT3PS As Double = 0.0022280100000000003
    Private Const GPH_TO_FT3PS As Double = 3.7133500000000006E-05
    Private Const GPD_TO_FT3PS As Double = 1.5472291666666667E-06
    Private Const GUKPS_TO_FT3PS As Double = 0.16055040060000003
    Private Const GUKPM_TO_FT3PS As Double = 0.0026758400100000005
    Private Const GUKPH_TO_FT3PS As Double = 4.459733350000001E-05
    Private Const GUKPD_TO_FT3PS As Double = 1.8582222291666668E-06
    Private Const BPS_TO_FT3PS As Double = 5.614426
    Private Const BPM_TO_FT3PS As Double = 0.09357376666666667
    Friend Const BPH_TO_FT3PS As Double = 0.0015595627777777777
    Private Const BPD_TO_FT3PS As Double = 6.498178240740741E-05
    Private Const ACREFTPS_TO_FT3PS As Double = 43560
    Private Const ACREFTPM_TO_FT3PS As Double = 726
    ''' <summary>
    ''' Acre-feet per hour: 43560 ft3 / 3600 s = 12.1 ft3/s.
    ''' </summary>
    Private Const ACREFTPH_TO_FT3PS As Double = 12.1
    Private Const ACREFTPD_TO_FT3PS As Double = 0.5041666666666667
    Private Const TON_TO_LBM As Double = 2000
    Friend Const KG_TO_LBM As Double = 2.204623
    Private Const GRAM_TO_LBM As Double = 0.002204623
    Private Const SLUG_TO_LBM As Double = 32.17404
    Private Const MTON_TO_LBM As Double = 2204.623
    Private Const LBMPM_TO_LBMPS As Double = 0.016666666666666666
    Private Const LBMPH_TO_LBMPS As Double = 0.0002777777777777778
    Private Const LBMPD_TO_LBMPS As Double = 1.1574074074074073E-05
    Private Const TPS_TO_LBMPS As Double = 2000
    Private Const TPM_TO_LBMPS As Double = 33.333333333333336
    Private Const TPH_TO_LBMPS As Double = 0.5555555555555556
    Private Const TPD_TO_LBMPS As Double = 0.023148148148148147
    Private Const KGPS_TO_LBMPS As Double = 2.204623
    Private Const KGPM_TO_LBMPS As Double = 0.03674371666666667
    Friend Const KGPH_TO_LBMPS As Double = 0.0006123952777777778
    Private Const KGPD_TO_LBMPS As Double = 2.551646990740741E-05
    Private Const GRAMPS_TO_LBMPS As Double = 0.002204623
    Private Const GRAMPM_TO_LBMPS As Double = 3.674371666666667E-05
    Private Const SLUGPS_TO_LBMPS As Double = 32.17404
    Private Const SLUGPM_TO_LBMPS As Double = 0.536234
    Private Const SLUGPH_TO_LBMPS As Double = 0.008937233333333332
    Private Const SLUGPD_TO_LBMPS As Double = 0.0003723847222222222
    Private Const MTPS_TO_LBMPS As Double = 2204.623
    Private Const MTPM_TO_LBMPS As Double = 36.743716666666664
    Private Const MTPH_TO_LBMPS As Double = 0.6123952777777778
    Private Const MTPD_TO_LBMPS As Double = 0.02551646990740741
    ''' <summary>
    ''' Kelvin and Rankine share absolute zero, so this one factor converts both absolute values and
    ''' differences, e.g. 300 K × 1.8 = 540 R.
    ''' </summary>
    Friend Const K_TO_R As Double = 1.8
    Private Const PSF_TO_PSI As Double = 0.006944444
    Friend Const PA_TO_PSI As Double = 0.0001450377
    Friend Const KPA_TO_PSI As Double = 0.1450377
    Friend Const MPA_TO_PSI As Double = 145.0377
    Private Const FTH2O_TO_PSI As Double = 0.4335275
    Private Const INH2O_TO_PSI As Double = 0.0361263
    Private Const DYNPCM2_TO_PSI As Double = 1.450377E-05
    Private Const BAR_TO_PSI As Double = 14.50377
    Friend Const ATM_TO_PSI As Double = 14.69598
    Private Const INHG_TO_PSI As Double = 0.4911548
    Private Const MMHG_TO_PSI As Double = 0.01933678
    Private Const MMH20_TO_PSI As Double = 0.0014222953779958153
    Private Const CMH20_TO_PSI As Double = 0.014222953779958152
    Private Const MH20_TO_PSI As Double = 1.4222953779958152
    Private Const KGPCM2_TO_PSI As Double = 14.2223
    Private Const MBAR_TO_PSI As Double = 0.01450377
    Private Const GRPCM3_TO_LBMFT3 As Double = 62.42796548856325
    Friend Const GRPL_TO_LBMFT3 As Double = 0.062427965488563254
    Private Const KGPCM3_TO_LBMFT3 As Double = 62427.965488563255
    Private Const KGPL_TO_LBMFT3 As Double = 62.42796548856326
    Friend Const KGPM3_TO_LBMFT3 As Double = 0.06242796548856326
    Private Const LBMPGAL_TO_LBMFT3 As Double = 7.480516993490453
    Private Const LBMPIN3_TO_LBMFT3 As Double = 1728.0000110592
    Friend Const SGH20_TO_LBMFT3 As Double = 62.375
    ''' <summary>
    ''' Unlike the constants around it, this and the STP and NORMAL fields below are assignable
    ''' Single fields; they read 0 until some code sets them.
    ''' </summary>
    Friend SGAIR_TO_LBMFT3 As Single
    Private Const SLPFT3_TO_LBMFT3 As Double = 32.17404
    Friend Const CP_TO_LBMPSFT As Double = 0.00067197
    Private Const P_TO_LBMPSFT As Double = 0.067197
    Friend Const KGPSM_TO_LBMPSFT As Double = 0.6719690688969898
    Friend Const PS_TO_LBMPSFT As Double = 0.6719690688969898
    Private Const KGPSCM_TO_LBMPSFT As Double = 67.19690688969898
    Private Const KGPSMM_TO_LBMPSFT As Double = 671.9690688969898
    Private Const LBFHRPFT2_TO_LBMPSFT As Double = 115826.544
    Private Const LBFHRPIN2_TO_LBMPSFT As Double = 16679023.670321867
    Private Const LBFSPFT2_TO_LBMPSFT As Double = 32.17404
    Private Const LBFSPIN2_TO_LBMPSFT As Double = 4633.062130644963
    Private Const LBMPHRFT_TO_LBMPSFT As Double = 0.0002777777777777778
    Private Const LBMPHRIN_TO_LBMPSFT As Double = 0.0033333334666666723
    Private Const LBMPSIN_TO_LBMPSFT As Double = 12.00000048000002
    Friend Const HP_TO_BTUPS As Double = 0.7069
    Private Const NEWTON_TO_LBF As Double = 0.22473221202854232
    Friend Const FT_LBF_TO_BTU As Double = 0.00128506746
    Friend Const CAL_TO_BTU As Double = 0.003964
    Friend Const KCAL_TO_BTU As Double = 3.964
    Friend Const KJ_TO_BTU As Double = 0.9484516526770049
    Private Const BTU_TO_KWHR As Double = 0.00029287499999999995
    Private Const CAL_TO_KWHR As Double = 1.1609564999999997E-06
    Private Const KCAL_TO_KWHR As Double = 0.0011609564999999998
    Private Const KJ_TO_KWHR As Double = 0.0002777777777777778
    Private Const MJ_TO_KWHR As Double = 0.2777777777777778
    ''' <summary>
    ''' Declared Integer, unlike its neighbours; multiplying a Double by it still gives a Double, so
    ''' 2.5 MWhr × 1000 = 2500 kWhr.
    ''' </summary>
    Private Const MWHR_TO_KWHR As Integer = 1000
    Private Const WHR_TO_KWHR As Double = 0.001
    Private Const HPHR_TO_KWHR As Double = 0.7453200149999998
    Private Const BTUPM_TO_BTUPS As Double = 0.016666666666666666
    Private Const BTUPH_TO_BTUPS As Double = 0.0002777777777777778
    Private Const BTUPD_TO_BTUPS As Double = 1.1574074074074073E-05
    Friend Const FPPS_TO_BTUPS As Double = 0.00128506746
    Private Const FPPM_TO_BTUPS As Double = 2.1417791000000002E-05
    Private Const FPPH_TO_BTUPS As Double = 3.5696318333333335E-07
    Private Const FPPD_TO_BTUPS As Double = 1.4873465972222223E-08
    Private Const KJPH_TO_BTUPS As Double = 0.00026345879241027916
    Private Const KJPD_TO_BTUPS As Double = 1.0977449683761631E-05
    Friend Const WATT_TO_BTUPS As Double = 0.0009484516526770049
    Private Const KW_TO_BTUPS As Double = 0.9484516526770049
    Private Const MW_TO_BTUPS As Double = 948.451652677005
    Private Const CALPS_TO_BTUPS As Double = 0.003964
    Private Const CALPM_TO_BTUPS As Double = 6.606666666666666E-05
    Private Const CALPH_TO_BTUPS As Double = 1.101111111111111E-06
    Private Const CALPD_TO_BTUPS As Double = 4.587962962962963E-08
    Private Const KCALPS_TO_BTUPS As Double = 3.964
    Private Const KCALPM_TO_BTUPS As Double = 0.06606666666666666
    Private Const KCALPH_TO_BTUPS As Double = 0.001101111111111111
    Private Const KCALPD_TO_BTUPS As Double = 4.587962962962963E-05
    Private Const KGPCM_TO_LBMFT As Double = 67.19690688969898
    Friend Const KGPM_TO_LBMFT As Double = 0.6719690688969898
    Private Const LBMPIN_TO_LBMFT As Double = 12.00000048000002
    ''' <summary>
    ''' A percentage times 0.01 gives a fraction, e.g. 25 × 0.01 = 0.25.
    ''' </summary>
    Friend Const PCT_TO_DEC As Double = 0.01
    Friend Const DEGREES_PER_RADIAN As Double = 57.29577866666166
    Friend STP_DENSITY As Single
    Friend NORMAL_DENSITY As Single
    Friend STP_PRESSURE As Single
    Friend STP_TEMPERATURE As Single
    ''' <summary>
    ''' Inverse of the W/m-K entry in Convert_From_Btu_p_hr_ft_R: 1 / 1.7295768 ≈ 0.57818.
    ''' </summary>
    Friend Const WPMK_TO_BTUPFT_HR_R As Double = 0.5781761089702667
    Friend Const JPKG_K_TO_BTUP_LBM_R As Double = 0.00023900575509760996
    Friend Const JPKG_TO_BTUPLBM As Double = 0.00043021035917569796
    Friend Const R_Universal As Double = 1.9858532979618

    ''' <summary>
    ''' Reads the family's preferred unit from the component's parameter data and returns whatever
    ''' GetCustomDisplayUnit makes of it for that family.
    ''' </summary>
    Friend Function GetPreferredUnitDisplayName(UnitType As Integer) As String
        Dim LocalUnits = ComponentData.ParameterData.PreferredUnits(UnitType)
        Return GetCustomDisplayUnit(UnitType, LocalUnits)
    End Function

    Friend Sub MakeAllPreferredUnitsAvailable()
        ' The bounds are inclusive, so NUM_UNITS is the last family index and not a count;
        ' inactive families are not touched.
        For i = 0 To NUM_UNITS ' make all of the preferred units available
            If UnitFamily(i).FamilyStatus = ObjectStatusEnum.statusActive Then
                UnitFamily(i).MakePreferredUnitAvailable(ComponentData.ParameterData.PreferredUnits(i))
            End If
        Next i
    End Sub

    Friend Function GetUnitFamilyIndexFromUnitName(ByVal CheckUnitName As String) As Integer
        ' In EXE_Mode a runtime error moves on to the next statement, so a failing family test
        ' does not abort the search.
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        ' -1 means no family claimed the name; when several families claim it, the lowest index
        ' wins because the loop exits on the first match.
        GetUnitFamilyIndexFromUnitName = -1 ' returns -1 if this unit does not exist
        For i = 0 To NUM_UNITS
            If IsUnitsInFamily(i, CheckUnitName) Then
                GetUnitFamilyIndexFromUnitName = i
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Same linear search as GetUnitFamilyIndexFromUnitName, but each family is tested with
    ''' IsCustomUnitsInFamily instead.
    ''' </summary>
    Friend Function GetUnitFamilyIndexFromCustomUnitName(ByVal CheckUnitName As String) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        GetUnitFamilyIndexFromCustomUnitName = -1 ' returns -1 if this unit does not exist
        For i = 0 To NUM_UNITS
            If IsCustomUnitsInFamily(i, CheckUnitName) Then
                GetUnitFamilyIndexFromCustomUnitName = i
                Exit For
            End If
        Next i
    End Function

    Friend Function GetUnitStyleText(ByRef LocalUnitStyle As ComponentData.unitstyleEnum) As String
        If EXE_Mode Then On Error Resume Next
        ' An enum value not listed here leaves the function result at Nothing, so callers can get
        ' a null string.
        Select Case LocalUnitStyle
            Case ComponentData.unitstyleEnum.unitstyleWholeUnits
                GetUnitStyleText = "Whole Units"
            Case ComponentData.unitstyleEnum.unitstyleHundreds
                GetUnitStyleText = "Hundreds"
            Case ComponentData.unitstyleEnum.unitstyleThousands
                GetUnitStyleText = "Thousands"
            Case ComponentData.unitstyleEnum.unitstyleMillions
                GetUnitStyleText = "Millions"
            Case ComponentData.unitstyleEnum.unitstyleBillions
                GetUnitStyleText = "Billions (10^9)"
            Case ComponentData.unitstyleEnum.unitstyleTrillions
                GetUnitStyleText = "Trillions (10^12)"
        End Select
    End Function

    ''' <summary>
    ''' Both unit names are reduced to the family's common base, and the result is base-per-old
    ''' divided by base-per-new, so a value in oldUnits times the result is the value in NewUnits.
    ''' Families with no Case, or marked unitless, return 1.
    ''' </summary>
    Friend Function GetConversionFactor(ByVal UnitType As Integer, ByVal oldUnits As String, ByVal NewUnits As String) As Single
        ' makes assumption that UnitType, oldUnits Type and NewUnits are consistent - should be no error checking
        ' returns 1 if units are the same
        GetConversionFactor = 1
        ' The comparison ignores case under Option Compare Text, so "PSIA" to "psia" returns 1.
        ' Because this check comes first, even the pressure and temperature families return 1
        ' without an error message when the two names match.
        If oldUnits = NewUnits Then Exit Function

        Select Case UnitType
            ' Families 0 and 10 are both measured in feet, so they share one converter; other
            ' shared arms (9 and 25, 33 and 42) work the same way.
            Case 0, 10
                GetConversionFactor = Convert_To_Feet(oldUnits) / Convert_To_Feet(NewUnits)
            Case 1
                GetConversionFactor = Convert_To_Feet_Squared(oldUnits) / Convert_To_Feet_Squared(NewUnits)
            Case 2
                GetConversionFactor = Convert_To_Feet_Cubed(oldUnits) / Convert_To_Feet_Cubed(NewUnits)
            Case 3
                GetConversionFactor = Convert_to_FPS(oldUnits) / Convert_to_FPS(NewUnits)
            Case 4
                GetConversionFactor = Convert_To_CFS(oldUnits) / Convert_To_CFS(NewUnits)
            Case 5
                GetConversionFactor = Convert_To_lbm_s(oldUnits, -1, -1) / Convert_To_lbm_s(NewUnits, -1, -1)
            Case 6
                ' Pressure needs ConvertPressure because gauge and absolute units are not related
                ' by a plain ratio; after the message the factor stays 1.
                Dim caption As String = "Error: GetConversionFactor was called with Pressure Units which is invalid."
                ShowMessage(caption, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            Case 7
                ' Temperature scales have different zeros, so no single multiplier exists;
                ' ConvertValue calls ConvertTemperature for family 7 instead of coming here.
                Dim caption As String = "Error: GetConversionFactor was called with Temperature Units which is invalid."
                ShowMessage(caption, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            Case 26
                GetConversionFactor = Convert_To_DeltaRankine(oldUnits) / Convert_To_DeltaRankine(NewUnits)
            Case 8
                GetConversionFactor = Convert_To_lbm_ft3(oldUnits) / Convert_To_lbm_ft3(NewUnits)
            Case 9, 25
                GetConversionFactor = Convert_To_Btu_p_s(oldUnits) / Convert_To_Btu_p_s(NewUnits)
            Case 11
                ' Converting a value of 1 from oldUnits to NewUnits gives the number of new units
                ' per old unit, which is used as the factor.
                GetConversionFactor = ConvertPressure(1, oldUnits, NewUnits, -1)
            Case 12
                GetConversionFactor = ConvertPressure(1, oldUnits, NewUnits, -1)
            Case 13
                GetConversionFactor = Convert_To_PsiaPerFt(oldUnits) / Convert_To_PsiaPerFt(NewUnits)
            Case 14
                GetConversionFactor = Convert_To_Btu_p_s_ft2(oldUnits) / Convert_To_Btu_p_s_ft2(NewUnits)
            Case 15
                GetConversionFactor = Convert_To_Btu_p_hr_ft_R(oldUnits) / Convert_To_Btu_p_hr_ft_R(NewUnits)
            Case 16
                GetConversionFactor = Convert_To_Btu_p_lbm_R(oldUnits) / Convert_To_Btu_p_lbm_R(NewUnits)
            Case 17
                GetConversionFactor = Convert_To_Btu_p_hr_ft2_R(oldUnits) / Convert_To_Btu_p_hr_ft2_R(NewUnits)
            Case 18
                GetConversionFactor = Convert_To_s2_ft5(oldUnits) / Convert_To_s2_ft5(NewUnits)
            Case 23
                GetConversionFactor = Convert_To_hr_R_p_Btu(oldUnits) / Convert_To_hr_R_p_Btu(NewUnits)
            Case 19
                GetConversionFactor = Convert_To_lbm_p_sec_ft(oldUnits) / Convert_To_lbm_p_sec_ft(NewUnits)
            Case 20
                GetConversionFactor = Convert_To_USDollars(oldUnits) / Convert_To_USDollars(NewUnits)
            Case 21
                GetConversionFactor = Convert_To_Btu_p_lbm(oldUnits) / Convert_To_Btu_p_lbm(NewUnits)
            Case 24
                GetConversionFactor = Convert_To_seconds(oldUnits) / Convert_To_seconds(NewUnits)
            Case 39
                GetConversionFactor = Convert_To_inverseseconds(oldUnits) / Convert_To_inverseseconds(NewUnits)
            Case 35
                GetConversionFactor = Convert_To_hrs(oldUnits) / Convert_To_hrs(NewUnits)
            Case 30
                GetConversionFactor = Convert_To_FtPerFt(oldUnits) / Convert_To_FtPerFt(NewUnits)
            Case 27
                GetConversionFactor = Convert_To_lbm_p_ft(oldUnits) / Convert_To_lbm_p_ft(NewUnits)
            Case 28
                GetConversionFactor = Convert_To_lbm(oldUnits) / Convert_To_lbm(NewUnits)
            Case 29
                GetConversionFactor = Convert_To_kW_hr(oldUnits) / Convert_To_kW_hr(NewUnits)
            ' These families have no units to scale, so the factor is 1.
            Case 31, 40
                GetConversionFactor = 1
            Case 34
                ' Example with the converter below: "gal/lbm" to "in3/lbm" gives 0.1336806 /
                ' 0.0005787037 ≈ 231, so 2 gal/lbm becomes about 462 in3/lbm.
                GetConversionFactor = Convert_To_ft3_lbm(oldUnits) / Convert_To_ft3_lbm(NewUnits)
            Case 22
                GetConversionFactor = Convert_To_Decimal(oldUnits) / Convert_To_Decimal(NewUnits)
            Case 32
                GetConversionFactor = Convert_To_lbm_ft2(oldUnits) / Convert_To_lbm_ft2(NewUnits)
            Case 33
                GetConversionFactor = Convert_To_lbf_ft(oldUnits) / Convert_To_lbf_ft(NewUnits)
            Case 36
                GetConversionFactor = Convert_To_lbf(oldUnits) / Convert_To_lbf(NewUnits)
            Case 37
                GetConversionFactor = Convert_To_DegreesAngle(oldUnits) / Convert_To_DegreesAngle(NewUnits)
            Case 38
                GetConversionFactor = Convert_To_DecimalSEC(oldUnits) / Convert_To_DecimalSEC(NewUnits)
            Case 41
                GetConversionFactor = Convert_To_ft_p_sec2(oldUnits) / Convert_To_ft_p_sec2(NewUnits)
            Case 42
                GetConversionFactor = Convert_To_lbf_ft(oldUnits) / Convert_To_lbf_ft(NewUnits)
            Case 43
                GetConversionFactor = Convert_To_Btu_p_s_ft(oldUnits) / Convert_To_Btu_p_s_ft(NewUnits)
            Case 44
                GetConversionFactor = 1
        End Select
    End Function

    ''' <summary>
    ''' Converts ParamValue from a source unit, FromUnits or the family base unit, into Units and
    ''' returns the result; the ByRef arguments are only read. Pressure and temperature families are
    ''' handed to their own routines, and every other family is scaled by GetConversionFactor.
    ''' </summary>
    Friend Function ConvertValue(ByRef ObjectType As TransObjTypeEnum,
          ByRef ParamValue As Single, ByRef Units As String, Optional ByVal FromUnits As String = "None", Optional ByVal LocalUnitType As Integer = -1) As Single
        Dim UnitTypeIndex As Integer
        Dim CurrentBaseUnit As String
        ' converts a floating point parameter to a value using the new units
        ' the function returns the new value 

        If Not CommonStrings.UnitsExist(Units) Then Return ParamValue ' cannot convert the value if the unit does not exist
        ' Values below the first special output flag are markers, not measurements, so they are
        ' returned unchanged; scaling them would turn them into ordinary numbers.
        If ParamValue < GetSpecialOutputFlags(0, True) Then Return ParamValue ' do not convert special output flag values
        ' A caller-supplied family index skips the name lookup, which matters when a unit name
        ' belongs to more than one family and the lookup would return the lowest index.
        If LocalUnitType >= 0 Then
            UnitTypeIndex = LocalUnitType
        Else
            UnitTypeIndex = GetUnitFamilyIndexFromUnitName(Units)
        End If
        ' When FromUnits is not recognized by UnitsExist, the value is taken to be in the family's
        ' base unit.
        If CommonStrings.UnitsExist(FromUnits) Then
            CurrentBaseUnit = FromUnits
        Else
            CurrentBaseUnit = UnitFamily(UnitTypeIndex).BaseUnit
        End If
        Select Case UnitTypeIndex
            ' Families 6, 11 and 12 are pressure families, so they all use ConvertPressure; family
            ' 7 is temperature and uses ConvertTemperature.
            Case 6, 11, 12
                Return ConvertPressure(ParamValue, CurrentBaseUnit, Units, -1)
            Case 7
                Return ConvertTemperature(ParamValue, CurrentBaseUnit, Units)
            Case Else
                Return ParamValue * GetConversionFactor(UnitTypeIndex, CurrentBaseUnit, Units)
        End Select
    End Function

    ''' <summary>
    ''' Returns how many of the named specific-volume units make up one ft3/lbm, the reciprocal of
    ''' Convert_To_ft3_lbm, e.g. 7.480517 × 0.1336806 ≈ 1 for gal/lbm. Names are trimmed and matched
    ''' without regard to case, and an unknown name shows a message and returns 1.
    ''' </summary>
    Friend Function Convert_From_ft3_lbm(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "cm3/gram", "cm3/g"
                Convert_From_ft3_lbm = 62.427967
            Case "liter/gram"
                Convert_From_ft3_lbm = 0.062427964
            Case "cm3/kg"
                Convert_From_ft3_lbm = 62427.965
            Case "liter/kg"
                Convert_From_ft3_lbm = 62.427967
            Case "m3/kg"
                Convert_From_ft3_lbm = 0.062427964
            Case "ft3/lbm"
                Convert_From_ft3_lbm = 1
            Case "gal/lbm"
                Convert_From_ft3_lbm = 7.480517
            Case "in3/lbm"
                Convert_From_ft3_lbm = 1728
            Case "ft3/slug"
                Convert_From_ft3_lbm = 32.17404
            Case Else
                ShowUnitsConversionErrorMessage("specific volume", Units)
                Convert_From_ft3_lbm = 1
        End Select
    End Function

    ''' <summary>
    ''' Returns the ft3/lbm equivalent of one named unit, e.g. 1 m3/kg = 16.018461 ft3/lbm, so 0.5
    ''' m3/kg is about 8.009 ft3/lbm. GetConversionFactor divides two of these results, and an
    ''' unknown name shows a message and returns 1.
    ''' </summary>
    Public Function Convert_To_ft3_lbm(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "cm3/gram", "cm3/g"
                Convert_To_ft3_lbm = 0.016018461
            Case "liter/gram"
                Convert_To_ft3_lbm = 16.018461
            Case "cm3/kg"
                Convert_To_ft3_lbm = 0.000016018463
            Case "liter/kg"
                Convert_To_ft3_lbm = 0.016018461
            Case "m3/kg"
                Convert_To_ft3_lbm = 16.018461
            Case "ft3/lbm"
                Convert_To_ft3_lbm = 1
            Case "gal/lbm"
                Convert_To_ft3_lbm = 0.1336806
            Case "in3/lbm"
                Convert_To_ft3_lbm = 0.0005787037
            Case "ft3/slug"
                Convert_To_ft3_lbm = 0.03108096
            Case Else
                ShowUnitsConversionErrorMessage("specific volume", Units)
                Convert_To_ft3_lbm = 1
        End Select
    End Function

    ''' <summary>
    ''' Returns the index of the first active family that has no active unit, or -1 when every
    ''' checked active family has one. With -1 as input it scans families 0 to 44; any other value
    ''' checks only that family.
    ''' </summary>
    Friend Function CheckForAtleastOne(ByRef FamilyType As Integer) As Integer
        Dim i, kstart, kend, j As Integer
        ' checks to make sure that there is at least one available unit in family (if FamilyType = -1)
        ' if familyType holds a specific integer then it only checks that unit

        If FamilyType = -1 Then
            kstart = 0
            ' The range ends at a fixed 44 here, not at NUM_UNITS as in the other loops.
            kend = 44
        Else
            kstart = FamilyType
            kend = FamilyType
        End If
        For i = kstart To kend
            With UnitFamily(i)
                If .FamilyStatus = ObjectStatusEnum.statusActive Then
                    j = 0
                    ' Units within a family are numbered from 1 to NumUnits; a family with
                    ' NumUnits of 0 skips the loop, keeps j at 0 and is reported.
                    For k = 1 To .NumUnits
                        If .UnitType(k).Status = ObjectStatusEnum.statusActive Then
                            j = -1
                            Exit For
                        End If
                    Next k
                    ' j works as a flag: Not 0 is -1 (True), so the family is returned; Not -1 is
                    ' 0 (False), so the scan moves on.
                    If Not j Then Return (i)
                End If
            End With
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Produces an absolute pressure unit and value from a possibly gauge one through the ByRef
    ''' NewValue and NewUnits. An empty oldUnits is replaced by "psia" in the caller's own variable
    ''' as well, because it is passed ByRef.
    ''' </summary>
    Friend Sub CnvToAbsPress(ByRef OldValue As Single, ByRef oldUnits As String, ByRef NewValue As Single, ByRef NewUnits As String)
        Dim index As Integer
        ' if given press unit is psig OR psfg; then convert to psia OR psfa
        'if given press unit is barG or mbarG convert to bar or mbar respectively
        'if given press unit is absolute or any other press unit, new press and units are same as old

        If String.IsNullOrEmpty(oldUnits) Then oldUnits = "psia"

        ' Absolute units need no change, so value and unit are copied straight through.
        If IsPressAbsolute(oldUnits) Then
            NewValue = OldValue
            NewUnits = oldUnits
            Exit Sub
        End If
        'press units contains "(g)" OR ends with  letters "g"
        index = oldUnits.IndexOf("(g)")

        If index >= 0 Then
            ' Takes the text before the space that precedes "(g)", e.g. "kPa (g)" has index 4, so
            ' Substring(0, 3) gives "kPa". Trim removes any extra spaces. IndexOf is
            ' case-sensitive, so "(G)" is not found here.
            NewUnits = oldUnits.Substring(0, index - 1).Trim
        Else
            ' Matching ignores case, so "barg" and "BARG" also map to "bar". Any other gauge name
            ' falls back to "psia".
            Select Case oldUnits
                Case "psig"
                    NewUnits = "psia"
                Case "psfg"
                    NewUnits = "psfa"
                Case "barG"
                    NewUnits = "bar"
                Case "mbarG"
                    NewUnits = "mbar"
                Case Else
                    NewUnits = "psia"
            End Select
        End If

        ' ConvertPressure turns the gauge value into the chosen absolute unit; only the unit names
        ' are decided above.
        NewValue = ConvertPressure(OldValue, oldUnits, NewUnits, -1)

    End Sub

    ''' <summary>
    ''' Returns the pressure-difference unit that goes with a pressure unit: absolute units come
    ''' back unchanged, and gauge units map to their difference form, with "psid" as the fallback.
    ''' PressureUnits is ByVal, so the "psia" default for an empty name stays local.
    ''' </summary>
    Friend Function CnvToPressDiff(PressureUnits As String) As String

        If String.IsNullOrEmpty(PressureUnits) Then PressureUnits = "psia"
        'if given press unit contain "(g)" for psig or psfg; then convert to psid or psfd
        If IsPressAbsolute(PressureUnits) Then
            CnvToPressDiff = PressureUnits
            Exit Function
        End If
        'press units contains "(g)" OR ends with  letters "g"
        Dim index = PressureUnits.IndexOf("(g)")
        If index >= 0 Then
            ' There is no Trim here, so "bar (g)" (index 4) gives "bar", while two spaces before
            ' "(g)" would leave one trailing space.
            CnvToPressDiff = PressureUnits.Substring(0, index - 1)
        Else
            Select Case PressureUnits
                Case "psig"
                    CnvToPressDiff = "psid"
                Case "psfg"
                    CnvToPressDiff = "psfd"
                Case "barG"
                    CnvToPressDiff = "bar"
                Case "mbarG"
                    CnvToPressDiff = "mbar"
                Case Else
                    CnvToPressDiff = "psid"
            End Select
        End If

    End Function

    ''' <summary>
    ''' Returns how many of the named thermal-conductivity units equal one Btu/hr-ft-R. The name is
    ''' trimmed and matched without regard to case, and an unknown name shows a message and returns
    ''' 1.
    ''' </summary>
    Friend Function Convert_From_Btu_p_hr_ft_R(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "Btu/hr-ft-R"
                Convert_From_Btu_p_hr_ft_R = 1
            Case "Btu/s-ft-R"
                ' One hour is 3600 s, so 1 Btu/hr-ft-R is 1/3600 Btu/s-ft-R.
                Convert_From_Btu_p_hr_ft_R = 1 / 3600
            Case "Btu-in/s-ft2-R"
                ' Length in inches multiplies by 12 and time in seconds divides by 3600, so 12 /
                ' 3600 = 1/300.
                Convert_From_Btu_p_hr_ft_R = 1 / 300
            Case "cal/s-cm-K"
                Convert_From_Btu_p_hr_ft_R = 0.0041382946
            Case "lbf/hr-R"
                Convert_From_Btu_p_hr_ft_R = 778.16925
            Case "lbf/s-R"
                Convert_From_Btu_p_hr_ft_R = 0.21615812
            Case "kW/m-K"
                Convert_From_Btu_p_hr_ft_R = 0.0017295768
            Case "W/m-K"
                ' 1 Btu/hr-ft-R = 1.7295768 W/m-K, and 1.7295768 × 0.5781761 ≈ 1 against
                ' WPMK_TO_BTUPFT_HR_R, while kW/m-K is that figure divided by 1000.
                Convert_From_Btu_p_hr_ft_R = 1.7295768
            Case Else
                ShowUnitsConversionErrorMessage("thermal conductivity", Units)
                Convert_From_Btu_p_hr_ft_R = 1
        End Select
    End Function

#End Region

End Module
