' Each function maps a unit label to a Single factor that scales a value between one fixed
' internal unit and the named unit: lbm/ft3 for density, lbm/s-ft for viscosity, lbm/s for mass
' flow, psi for pressure, psi/ft for gradient, s2/ft5 for resistance, and degF for temperature
' difference. A value in the internal unit times the factor gives the named unit, so 2 lbm/s times
' the "lbm/hr" factor of 3600 gives 7200 lbm/hr. Option Compare Text makes each Select Case match
' case-insensitively, so "KPA" selects "kPa". Each function trims the label first and shares the
' same fallback for unknown labels.
Option Compare Text

Partial Module Units_Mod

	Friend Function Convert_From_lbm_ft3(ByVal Units As String) As Single

		' Leading or trailing blanks would otherwise miss every Case and fall through to the error
		' branch.
		Units = Units.Trim

		'****  Conversion Factors  ****

		Dim cf As Single

		Select Case Units
			' cf is never assigned on this path, so the function returns 0. API gravity is not a
			' linear scale of density, so no single multiplier can express it.
			Case "API gravity" : Exit Function
			Case "gram/cm3", "g/cm3" : cf = 0.016018461
			Case "gram/liter" : cf = 16.018461
			Case "kg/cm3" : cf = 0.000016018463
			Case "kg/liter" : cf = 0.016018461
			Case "kg/m3" : cf = 16.018461
			Case "lbm/ft3" : cf = 1
			' This is cubic feet per gallon, so lbm/ft3 times 0.1336806 gives lbm/gal.
			Case "lbm/gal" : cf = 0.1336806
			Case "lbm/in3" : cf = 0.0005787037
			Case "S.G. water", "S.G." : cf = 0.016032064
			' The reciprocal of a lbm/ft3-per-air-S.G. constant, which turns a density into a
			' specific gravity relative to air.
			Case "S.G. air" : cf = 1 / SGAIR_TO_LBMFT3
			Case "slug/ft3" : cf = 0.03108096
			' An unrecognised label shows an error naming the quantity and returns 1, so the value
			' passes through unconverted rather than being zeroed.
			Case Else
				ShowUnitsConversionErrorMessage("density", Units)
				cf = 1
		End Select

		'**************************

		Return cf
	End Function


	Friend Function Convert_From_lbm_p_sec_ft(ByVal Units As String) As Single

		Units = Units.Trim

		'****  Conversion Factors  ****

		Dim cf As Single

		Select Case Units
			Case "centipoise" : cf = 1488.1616
			Case "kg/sec-cm" : cf = 0.014881637
			Case "kg/sec-m" : cf = 1.4881637
			Case "kg/sec-mm" : cf = 0.0014881637
			Case "lbf-hr/ft2" : cf = 0.0000086335995
			Case "lbf-hr/in2" : cf = 0.000000059955546
			Case "lbf-s/ft2" : cf = 0.03108096
			Case "lbf-s/in2" : cf = 0.00021583997
			' Seconds per hour: 1 lbm/s-ft equals 3600 lbm/hr-ft. The per-inch variant below
			' divides this by 12 to give 300.
			Case "lbm/hr-ft" : cf = 3600
			Case "lbm/hr-in" : cf = 300
			Case "lbm/s-ft" : cf = 1
			Case "lbm/s-in" : cf = 0.08333333
			Case "Pa-sec" : cf = 1.4881637
			Case "poise" : cf = 14.881617
			Case Else
				ShowUnitsConversionErrorMessage("viscosity", Units)
				cf = 1
		End Select

		'**************************

		Return cf
	End Function


	''' <summary>
	''' Volumetric gas units need a density to turn mass into volume. The optional arguments choose
	''' where that density comes from.
	''' </summary>
	Friend Function Convert_from_lbm_s(ByVal Units As String, Optional ByVal PipeIndex As Integer = -1,
		Optional ByVal UseThisSTPDensity As Single = -1.0!, Optional ByVal UseThisNormalDensity As Single = -1.0!) As Single

		'Generally, the density is the output density from the pipe CalculateEnergy function.

		Units = Units.Trim

		'****  Conversion Factors  ****

		Dim cf As Single
		Dim stp_d, normal_d As Single

		' Both overrides must be positive to be used. If only one is supplied, both are ignored
		' and the pipe values or defaults are used.
		If UseThisSTPDensity > 0.0 AndAlso UseThisNormalDensity > 0.0 Then
			stp_d = UseThisSTPDensity
			normal_d = UseThisNormalDensity
		ElseIf PipeIndex > 0 Then
			stp_d = PipeObj(PipeIndex).OutputSTPDensity
			normal_d = PipeObj(PipeIndex).OutputNormalDensity
		Else
			stp_d = STP_DENSITY
			normal_d = NORMAL_DENSITY
		End If

		Select Case Units
			Case "gram/sec" : cf = 453.5923
			Case "gram/min" : cf = 27215.537
			Case "kg/sec" : cf = 0.4535923
			Case "kg/min" : cf = 27.215538
			Case "kg/hr" : cf = 1632.9323
			Case "kg/day" : cf = 39190.375
			Case "lbm/sec" : cf = 1
			Case "lbm/min" : cf = 60
			Case "lbm/hr" : cf = 3600
			Case "lbm/day" : cf = 86400
			Case "m-ton/sec" : cf = 0.00045359228
			Case "m-ton/min" : cf = 0.027215537
			Case "m-ton/hr" : cf = 1.6329323
			Case "m-ton/day" : cf = 39.190372
			' The divisions by 0.000001 scale the result down to millions. The factors 0.000277…
			' and 0.0000115… are 1/3600 and 1/86400, the hours and days per second.
			Case "MMNcfh" : cf = 1 / (normal_d * 0.0002777777777777778 / 0.000001)
			Case "MMNcfd" : cf = 1 / (normal_d * 0.000011574074074074073 / 0.000001)
			Case "MMNm3/h" : cf = 1 / (normal_d / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS / 0.000001)
			Case "MMNm3/d" : cf = 1 / (normal_d / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS / 0.000001)
			Case "MMscfh" : cf = 1 / (stp_d * 0.0002777777777777778 / 0.000001)
			' This is the same form as 1/(stp_d × (1/86400) / 1e6), rearranged. Example: a density
			' of 0.08 gives 0.0864/0.08 = 1.08 MMscfd per lbm/s.
			Case "MMscfd" : cf = 1.0 / stp_d / 0.000011574074074074073 * 0.000001
			Case "MMsm3/h" : cf = 1 / (stp_d / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS / 0.000001)
			Case "MMsm3/d" : cf = 1 / (stp_d / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS / 0.000001)
			' lbm/s divided by lbm/ft3 gives ft3/s. A zero density makes the Single division
			' return Infinity rather than throw.
			Case "Ncfs" : cf = 1 / normal_d
			Case "Ncfm" : cf = 1 / (normal_d * 0.016666666666666666)
			Case "Ncfh" : cf = 1 / (normal_d * 0.0002777777777777778)
			Case "Ncfd" : cf = 1 / (normal_d * 0.000011574074074074073)
			' Dividing by KGPM3_TO_LBMFT3 puts the density in kg/m3, and 2.204623 lbm/kg makes the
			' product lbm/s per m3/s.
			Case "Nm3/s" : cf = 1 / (normal_d / KGPM3_TO_LBMFT3 * 2.204623)
			Case "Nm3/m" : cf = 1 / (normal_d / KGPM3_TO_LBMFT3 * KGPM_TO_LBMPS)
			Case "Nm3/h" : cf = 1 / (normal_d / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS)
			Case "Nm3/d" : cf = 1 / (normal_d / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS)
			Case "scfs" : cf = 1 / (stp_d)
			' 1/0.000277… is 3600. With a density of 0.08, 1 lbm/s is 12.5 scfs, or 45000 scfh.
			Case "scfh" : cf = 1.0 / stp_d / 0.0002777777777777778
			Case "scfm" : cf = 1.0 / stp_d / 0.016666666666666666
			Case "scfd" : cf = 1 / (stp_d * 0.000011574074074074073)
			Case "sm3/s" : cf = 1 / (stp_d / KGPM3_TO_LBMFT3 * 2.204623)
			Case "sm3/m" : cf = 1 / (stp_d / KGPM3_TO_LBMFT3 * KGPM_TO_LBMPS)
			Case "sm3/h" : cf = 1 / (stp_d / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS)
			Case "sm3/d" : cf = 1 / (stp_d / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS)
			Case "slug/sec" : cf = 0.03108096
			Case "slug/min" : cf = 1.8648576
			Case "slug/hr" : cf = 111.89145
			Case "slug/day" : cf = 2685.3948
			Case "ton/sec" : cf = 0.0005
			Case "ton/min" : cf = 0.0005 * 60
			Case "ton/hr" : cf = 0.0005 * 3600
			' 0.0005 is short tons per lbm, scaled by seconds per minute, hour or day.
			Case "ton/day" : cf = 0.0005 * 86400
			Case Else
				ShowUnitsConversionErrorMessage("mass flow rate", Units)
				cf = 1
		End Select

		'**************************

		Return cf
	End Function

	''' <summary>
	''' This has the same table as Convert_From_psid. Only the quantity named in the error message
	''' differs.
	''' </summary>
	Public Function Convert_From_psiaOLD(ByVal Units As String) As Single

		Units = Units.Trim

		'****  Conversion Factors  ****

		Dim cf As Single

		Select Case Units
			Case "atm" : cf = 0.06804582
			Case "bar" : cf = 0.06894759
			Case "cm H2O std." : cf = 70.30888
			Case "dyn/cm2" : cf = 68947.59
			Case "ft. H2O std." : cf = 2.3066587
			Case "in. H2O std." : cf = 27.680664
			Case "in. Hg" : cf = 2.036018
			Case "kg/cm2" : cf = 0.07031211
			Case "kPa" : cf = 6.894759
			Case "mbar" : cf = 68.94759
			Case "mm Hg" : cf = 51.71492
			Case "m H2O std." : cf = 0.7030888
			Case "mm H2O std." : cf = 703.0888
			Case "MPa" : cf = 0.006894759
			Case "Pascals" : cf = 6894.7593
			' Absolute, gauge and differential psi all share the factor 1, because only scaling is
			' applied and no atmospheric offset is added or removed.
			Case "psia", "psi", "psid" : cf = 1
			' This is 144 in²/ft² as stored in single precision.
			Case "psf", "psfa", "psfd" : cf = 144.00002
			Case Else
				ShowUnitsConversionErrorMessage("pressure", Units)
				cf = 1
		End Select

		'**************************

		Return cf
	End Function

	Friend Function Convert_From_psid(ByVal Units As String) As Single

		Units = Units.Trim

		'****  Conversion Factors  ****

		Dim cf As Single

		Select Case Units
			Case "atm" : cf = 0.06804582
			Case "bar" : cf = 0.06894759
			Case "cm H2O std." : cf = 70.30888
			Case "dyn/cm2" : cf = 68947.59
			Case "ft. H2O std." : cf = 2.3066587
			Case "in. H2O std." : cf = 27.680664
			Case "in. Hg" : cf = 2.036018
			Case "kg/cm2" : cf = 0.07031211
			Case "kPa" : cf = 6.894759
			Case "mbar" : cf = 68.94759
			Case "mm Hg" : cf = 51.71492
			Case "m H2O std." : cf = 0.7030888
			Case "mm H2O std." : cf = 703.0888
			Case "MPa" : cf = 0.006894759
			Case "Pascals" : cf = 6894.7593
			Case "psia", "psi", "psid" : cf = 1
			Case "psf", "psfa", "psfd" : cf = 144.00002
			Case Else
				ShowUnitsConversionErrorMessage("pressure difference", Units)
				cf = 1
		End Select

		'**************************

		Return cf
	End Function

	Public Function Convert_To_degF_delta(ByVal Units As String) As Single

		Units = Units.Trim

		'****  Conversion Factors  ****

		Dim cf As Single

		Select Case Units
			' A 1-degree step in C or K equals 1.8 F or R, so the value in the named unit times
			' this factor gives degF. No 32-degree offset applies to differences.
			Case "deg. C", "deg. K" : cf = 1.8
			Case "deg. F", "deg. R" : cf = 1
			Case Else
				ShowUnitsConversionErrorMessage("temperature difference", Units)
				cf = 1
		End Select

		'**************************

		Return cf

	End Function

	Friend Function Convert_From_psiaPerFt(ByVal Units As String) As Single

		Units = Units.Trim

		'****  Conversion Factors  ****

		Dim cf As Single

		Select Case Units
			Case "bar/m" : cf = 0.22620602
			Case "kPa/m" : cf = 22.620602
			' Per 100 m, so this is 100 times the kPa/m factor.
			Case "kPa/100 m" : cf = 2262.06
			Case "MPa/m" : cf = 0.022620602
			Case "MPa/100 m" : cf = 2.2620602
			Case "Pascals/m" : cf = 22620.602
			Case "Pascals/100 m" : cf = 2262060.2
			Case "psf/ft" : cf = 144.00002
			Case "psf/in" : cf = 12
			Case "psf/100 ft" : cf = 14400.001
			Case "psi/ft" : cf = 1
			Case "psi/in" : cf = 0.08333333
			Case "psi/100 ft" : cf = 100
			Case Else
				ShowUnitsConversionErrorMessage("pressure gradient", Units)
				cf = 1
		End Select

		'**************************

		Return cf
	End Function

	Friend Function Convert_From_s2_ft5(ByVal Units As String) As Single

		Units = Units.Trim

		'****  Conversion Factors  ****

		Dim cf As Single

		Select Case Units
			Case "ft/gpm2" : cf = 0.0000049640284
			Case "hr2/cm5" : cf = 2.9330553E-15
			' 1/3600², because seconds squared per ft5 becomes hours squared. The min2 row uses
			' 1/60² = 0.000277….
			Case "hr2/ft5" : cf = 0.00000007716049
			Case "hr2/in5" : cf = 3.1009066E-13
			Case "hr2/m5" : cf = 0.000029330553
			Case "min2/cm5" : cf = 1.0558999E-11
			Case "min2/ft5" : cf = 0.00027777778
			Case "min2/in5" : cf = 1.1163264E-09
			Case "min2/m5" : cf = 0.10558999
			Case "sec2/cm5" : cf = 0.0000000380124
			Case "sec2/ft5" : cf = 1
			Case "sec2/in5" : cf = 0.000004018775
			Case "sec2/m5" : cf = 380.12396
			Case Else
				ShowUnitsConversionErrorMessage("resistance", Units)
				cf = 1
		End Select

		'**************************

		Return cf
	End Function

End Module
