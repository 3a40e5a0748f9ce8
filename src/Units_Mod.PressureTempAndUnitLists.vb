Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units_Mod

	''' <summary>
	''' This returns a multiplier from Units to psi. Example: 2 bar * 14.50377 = 29.008 psi. An
	''' unknown unit shows an error and returns 1, so the value passes through unscaled.
	''' </summary>
	Friend Function Convert_To_psid(ByVal Units As String) As Single

		' Converts from units to psid

		Units = Units.Trim

		' Option Compare Text makes these Case matches case-insensitive, so "KPA" selects the
		' "kPa" factor.
		Select Case Units
			Case "atm"
				Convert_To_psid = 14.69598 '= 1 atm

			Case "bar"
				Convert_To_psid = 14.50377 '= 1 bar

			Case "cm H2O std."
				Convert_To_psid = 0.0142229535 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water (30.48 cm) / (144 in2/ft^2 * 453.6 g / lb * 32.174 ft /s2)

			Case "dyn/cm2"
				Convert_To_psid = 0.00001450377 ' = 1 dyne/cm2

			Case "ft. H2O std."
				Convert_To_psid = 0.4335275 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water ( 1 ft ) / (144 in2/ft^2 * 32.174 ft /s2)

			Case "in. H2O std."
				Convert_To_psid = 0.0361263 '= density (62.4 lb/ft3) * gravitation accel (32.174 ft/s2) * height of water (1/12 ft) / (144 in2/ft2 * 32.174 ft /s2)

			Case "in. Hg"
				Convert_To_psid = 0.4911548 '= density mercury (13.58 * 62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height (1/12 ft) / (144 in2/ft^2 * 32.174 ft /s2)

			Case "kg/cm2"
				Convert_To_psid = 14.2223 '= 1 kilogram * gravitational accel (32.174 ft/s2) / density water (62.4 lb/ft^3) / area (1 cm2)  * 1 / 12^3 in3/ft^3

			Case "kPa"
				Convert_To_psid = 0.1450377 '= 1000 Pascals

			Case "mbar"
				Convert_To_psid = 0.01450377 '= 1000 dynes / cm2

			Case "mm Hg"
				Convert_To_psid = 0.01933678 '= in Hg conversion / (25.4 mm / 1 inch)

			Case "m H2O std."
				Convert_To_psid = 1.4222953 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water (1 m) / (144 in2/ft^2 * 30.48 cm / m * 453.6 g / lb * 32.174 ft /s2)

			Case "mm H2O std."
				Convert_To_psid = 0.0014222953

			Case "MPa"
				Convert_To_psid = 145.0377 '= 1 Mpa * 1,000,000 Pa/Mpa * 1000 Pa/kPa 

			Case "Pascals"
				Convert_To_psid = 0.0001450377 '= 1 pascals

			Case "psid", "psi", "psia"
				Convert_To_psid = 1#

			Case "psf", "psfa", "psfd"
				Convert_To_psid = 1 / 144 '= 1 pound force / square foot / (144 in2 / square foot)

			Case Else
				ShowUnitsConversionErrorMessage("pressure difference", Units)
				Convert_To_psid = 1.0#
		End Select

	End Function

	''' <summary>
	''' This returns a multiplier to psi/ft. Example: 1 kPa/m = 0.1450377 psi / 3.28084 ft =
	''' 0.04420749 psi/ft. An unknown unit returns 1.
	''' </summary>
	Public Function Convert_To_PsiaPerFt(ByVal Units As String) As Single

		'Converts from units to Psia/ft.

		Units = Units.Trim

		Select Case Units

			Case "bar/m"
				Convert_To_PsiaPerFt = 4.420749 '= 1 bar/m / (145.0377 psia/Mpa * 1 MPa / 1000 kPa * 1 kPa / 1,000 Pa * 1 m /3.28084 ft)

			Case "kPa/m"
				Convert_To_PsiaPerFt = 0.04420749 '= 1 kPa/m / (145.0377 psia / 1 MPa * 1 MPa / 1000 kPa * 1 kPa / 1,000 Pa * 1 m /3.28084 ft)

			Case "kPa/100 m"
				Convert_To_PsiaPerFt = 0.0004420749 '= kPa/m / 100 m

			Case "MPa/m"
				Convert_To_PsiaPerFt = 44.20749 '= 1 MPa/m / (145.0377 psia / 1 MPa *1 MPa / 1000 kPa * 1 kPa / 1000 Pa * 1 m / 3.28084 ft) 

			Case "MPa/100 m"
				Convert_To_PsiaPerFt = 0.4420749 '= MPa/m / 100 m

			Case "Pascals/m"
				Convert_To_PsiaPerFt = 0.00004420749 '= 1 Pa/m / (145.0377 psia / 1 MPa * 1 MPa / 1000 kPa * 1 kPa / 1000 Pa * 1 m / 3.28084 ft) '1 Pa = 1 N/m2

			Case "Pascals/100 m"
				Convert_To_PsiaPerFt = 0.0000004420749 '= Pa/m / 100 m

			Case "psf/ft"
				Convert_To_PsiaPerFt = 0.006944444 '= 1 #/ft2 / (ft/12 in / (144 in2/ft2) 

			Case "psf/in"
				Convert_To_PsiaPerFt = 0.08333333 '= 1 #/ft2 / (in / (144 in2/ft2) 

			Case "psf/100 ft"
				Convert_To_PsiaPerFt = 0.00006944444 '= psf/ft / 100 ft

			Case "psi/ft"
				Convert_To_PsiaPerFt = 1#

			Case "psi/in"
				Convert_To_PsiaPerFt = 12.000001 '= 12 in / ft

			Case "psi/100 ft"
				Convert_To_PsiaPerFt = 1.0# / 100.0#

			Case Else
				ShowUnitsConversionErrorMessage("pressure gradient", Units)
				Convert_To_PsiaPerFt = 1.0#
		End Select

	End Function

	''' <summary>
	''' This returns a multiplier to s2/ft5. Example: 1 min2/ft5 = 60^2 = 3600 s2/ft5. An unknown
	''' unit returns 1.
	''' </summary>
	Friend Function Convert_To_s2_ft5(ByVal Units As String) As Single

		'Converts from units to s2/ft5

		Units = Units.Trim

		Select Case Units

			Case "ft/gpm2"
				Convert_To_s2_ft5 = 201449.28 ' = 1 foot / (1 U.S. gallon / 60 min / 8.331 #/gal * ft3/ 7.4805 gal * 1 min2 /60 s2)^2 * ft2 / (12 in / ft * 12 in / ft)^2 'Resistance factor.  b = area * resistance factor.

			Case "hr2/cm5"
				Convert_To_s2_ft5 = 340941400000000# '1 hr2/cm5 * (3600 s /hr)2 * (100 cm /m)5 / (3.28084 ft/m)5

			Case "hr2/ft5"
				Convert_To_s2_ft5 = 12960000 '1 hr2/ft5 * (3600 s /hr)2

			Case "hr2/in5"
				Convert_To_s2_ft5 = 3224863200000# '1 hr2/in5 * (3600 s /hr)2 * (12 in /ft)5

			Case "hr2/m5"
				Convert_To_s2_ft5 = 34094.14 '1 hr2/m5 * (3600 s /hr)2 / (3.28084 ft/m)5

			Case "min2/cm5"
				Convert_To_s2_ft5 = 94705940000#

			Case "min2/ft5"
				Convert_To_s2_ft5 = 3600 '1 min2/ft5 * (60 s /min)2

			Case "min2/in5"
				Convert_To_s2_ft5 = 895795400#

			Case "min2/m5"
				Convert_To_s2_ft5 = 9.470594 '1 min2/m5 * (60 s /min)2 / (3.28084 ft/m)5 

			Case "sec2/cm5"
				Convert_To_s2_ft5 = 26307208#

			Case "sec2/ft5"
				Convert_To_s2_ft5 = 1

			Case "sec2/in5"
				Convert_To_s2_ft5 = 248832.05 '1 sec2/in5 * (12 in /ft)5 

			Case "sec2/m5"
				Convert_To_s2_ft5 = 0.0026307206

			Case Else
				ShowUnitsConversionErrorMessage("resistance", Units)
				Convert_To_s2_ft5 = 1.0#
		End Select

	End Function

	'converts PRESSURE from one set of units to another set of units.
	Friend Function ConvertPressure(ByVal Pressure As Single, ByVal PressureUnits As String, ByVal Convert_To_Units As String, Optional ByVal LocalPAmbient As Single = -1) As Single

		Dim AbsoluteConvFact As Single
		Dim AbsoluteUnits As Integer

		' Values below the GetSpecialOutputFlags(0, True) threshold pass through unconverted and
		' are never scaled or shifted by ambient.
		If Pressure < GetSpecialOutputFlags(0, True) Then Return Pressure
		If String.IsNullOrWhiteSpace(PressureUnits) Then PressureUnits = "psia"
		If String.IsNullOrWhiteSpace(Convert_To_Units) Then Convert_To_Units = "psia"

		PressureUnits = PressureUnits.Trim
		Convert_To_Units = Convert_To_Units.Trim

		' psia input is taken as is with no multiplication, so a psia-to-psia call returns the
		' input with no Single rounding.
		If PressureUnits = "psia" Then
			ConvertPressure = Pressure '*** included for persons with > 5 digit precision ****
		Else

			' Only -1 marks absolute units. Any other result is treated as gauge and gets ambient
			' pressure added below.
			AbsoluteUnits = IsPressAbsolute(PressureUnits)

			Select Case PressureUnits
				Case "atm"
					AbsoluteConvFact = 14.69598 '= 1 atm

				Case "bar", "barG"
					AbsoluteConvFact = 14.50377 '= 1 bar

				Case "cm H2O std.", "cm H2O std. (g)"
					AbsoluteConvFact = 0.0142229535 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water (30.48 cm) / (144 in2/ft^2 * 453.6 g / lb * 32.174 ft /s2)

				Case "dyn/cm2", "dyn/cm2 (g)"
					AbsoluteConvFact = 0.00001450377 ' = 1 dyne/cm2

				Case "ft. H2O std.", "ft. H2O std. (g)"
					AbsoluteConvFact = 0.4335275 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water ( 1 ft ) / (144 in2/ft^2 * 32.174 ft /s2)

				Case "in. H2O std.", "in. H2O std. (g)"
					AbsoluteConvFact = 0.0361263 '= density (62.4 lb/ft3) * gravitation accel (32.174 ft/s2) * height of water (1/12 ft) / (144 in2/ft2 * 32.174 ft /s2)

				Case "in. Hg", "in. Hg (g)"
					AbsoluteConvFact = 0.4911548 '= density mercury (13.58 * 62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height (1/12 ft) / (144 in2/ft^2 * 32.174 ft /s2)

				Case "kg/cm2", "kg/cm2 (g)"
					AbsoluteConvFact = 14.2223 '= 1 kilogram * gravitational accel (32.174 ft/s2) / density water (62.4 lb/ft^3) / area (1 cm2)  * 1 / 12^3 in3/ft^3

				Case "kPa", "kPa (g)"
					AbsoluteConvFact = 0.1450377 '= 1000 Pascals

				Case "m H2O std.", "m H2O std. (g)"
					AbsoluteConvFact = 1.4222953 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water (1 m) / (144 in2/ft^2 * 30.48 cm / m * 453.6 g / lb * 32.174 ft /s2)

				Case "mbar", "mbarG"
					AbsoluteConvFact = 0.01450377 '= 1000 dynes / cm2

				Case "mm Hg", "mm Hg (g)"
					AbsoluteConvFact = 0.01933678 '= in Hg conversion / (25.4 mm / 1 inch)

				Case "mm H2O std.", "mm H2O std. (g)"
					AbsoluteConvFact = 0.0014222953 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water (1 mm) / (144 in2/ft^2 * 30.48 cm / m * 453.6 g / lb * 32.174 ft /s2)

				Case "MPa", "MPa (g)"
					AbsoluteConvFact = 145.0377 '= 1 Mpa * 1,000,000 Pa/Mpa * 1 N/m2 / Pa * 1 m2 / 10,000 cm2 * 1 kg-wt / 9.80665N * 2.204623 lb/kg * 1 ft2 / 144 in2 

				Case "Pascals", "Pascals (g)"
					AbsoluteConvFact = 0.0001450377 '= 1 pascals * 1 N/m2 / 1 Pa * 1 m2 / 10,000 cm2 * 1 kg-wt / 9.80665 N * 2.204623 lb/kg * 1 ft2 / 144 in2 

				Case "psid", "psi"
					AbsoluteConvFact = 1.0# ' differential or gauge units require elevation information and should be converted to absolute units first

				Case "psia", "psig"
					AbsoluteConvFact = 1.0#

				Case "psf", "psfa", "psfg"
					AbsoluteConvFact = 1 / 144 '= 0.0069444444 #/ft2/   1 pound force / square foot / (144 in2 / square foot) * (12 in / foot)2 = 1/144 psi per psf

				Case "psfd"
					AbsoluteConvFact = 1 / 144 '= 1 pound force / square foot / (144 in2 / square foot) * (12 in / foot)2  = 1/144 psi per psf

				Case Else
					ShowUnitsConversionErrorMessage("pressure", PressureUnits)
					Return Pressure
			End Select

			'Convert pressure to absolute psia before converting to other units
			If AbsoluteUnits = -1 Then '*** -1 is true ***
				ConvertPressure = AbsoluteConvFact * Pressure
			Else 'It is gauge and needs to first be converted to absolute psia
				' A negative LocalPAmbient (the default -1) falls back to SystemData.PAmbientPSIA,
				' while zero is a real ambient and adds nothing. Example: 10 kPa (g) with ambient
				' 14.696 gives 10 * 0.1450377 + 14.696 = 16.146 psia.
				If LocalPAmbient >= 0 Then
					ConvertPressure = AbsoluteConvFact * Pressure + LocalPAmbient
				Else
					ConvertPressure = AbsoluteConvFact * Pressure + SystemData.PAmbientPSIA  'need to add ambient pressure
				End If
			End If

		End If

		'              *** The following code handles the output units.  ***
		'              *** The pressure, now in absolute psia, is         ***
		'              *** converted to units of Convert_To_Units.        ***

		If Convert_To_Units = "psia" Then
			Return ConvertPressure
		End If

		AbsoluteUnits = IsPressAbsolute(Convert_To_Units)

		Select Case Convert_To_Units
			Case "atm"
				AbsoluteConvFact = 14.69598 '= 1 atm

			Case "bar", "barG"
				AbsoluteConvFact = 14.50377 '= 1 bar

			Case "cm H2O std.", "cm H2O std. (g)"
				AbsoluteConvFact = 0.0142229535 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water (30.48 cm) / (144 in2/ft^2 * 453.6 g / lb * 32.174 ft /s2)

			Case "dyn/cm2", "dyn/cm2 (g)"
				AbsoluteConvFact = 0.00001450377 ' = 1 dyne/cm2

			Case "ft. H2O std.", "ft. H2O std. (g)"
				AbsoluteConvFact = 0.4335275 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water ( 1 ft ) / (144 in2/ft^2 * 32.174 ft /s2)

			Case "in. H2O std.", "in. H2O std. (g)"
				AbsoluteConvFact = 0.0361263 '= density (62.4 lb/ft3) * gravitation accel (32.174 ft/s2) * height of water (1/12 ft) / (144 in2/ft2 * 32.174 ft /s2)

			Case "in. Hg", "in. Hg (g)"
				AbsoluteConvFact = 0.4911548 '= density mercury (13.58 * 62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height (1/12 ft) / (144 in2/ft^2 * 32.174 ft /s2)

			Case "kg/cm2", "kg/cm2 (g)"
				AbsoluteConvFact = 14.2223 '= 1 kilogram * gravitational accel (32.174 ft/s2) / density water (62.4 lb/ft^3) / area (1 cm2)  * 1 / 12^3 in3/ft^3

			Case "kPa", "kPa (g)"
				AbsoluteConvFact = 0.1450377 '= 1000 Pascals

			Case "m H2O std.", "m H2O std. (g)"
				AbsoluteConvFact = 1.4222953 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water (1 m) / (144 in2/ft^2 * 30.48 cm / m * 453.6 g / lb * 32.174 ft /s2)

			Case "mbar", "mbarG"
				AbsoluteConvFact = 0.01450377 '= 1000 dynes / cm2

			Case "mm Hg", "mm Hg (g)"
				AbsoluteConvFact = 0.01933678 '= in Hg conversion / (25.4 mm / 1 inch)

			Case "mm H2O std.", "mm H2O std. (g)"
				AbsoluteConvFact = 0.0014222953 '= density (62.4 lb/ft^3) * gravitation accel (32.174 ft/s2) * height of water (1 mm) / (144 in2/ft^2 * 30.48 cm / m * 453.6 g / lb * 32.174 ft /s2)

			Case "MPa", "MPa (g)"
				AbsoluteConvFact = 145.0377 '= 1 Mpa * 1,000,000 Pa/Mpa * 1 N/m2 / Pa * 1 m2 / 10,000 cm2 * 1 kg-wt / 9.80665N * 2.204623 lb/kg * 1 ft2 / 144 in2 

			Case "Pascals", "Pascals (g)"
				AbsoluteConvFact = 0.0001450377 '= 1 pascals * 1 N/m2 / 1 Pa * 1 m2 / 10,000 cm2 * 1 kg-wt / 9.80665 N * 2.204623 lb/kg * 1 ft2 / 144 in2 

			Case "psid", "psi"
				AbsoluteConvFact = 1.0# ' differential or gauge units require elevation information and should be converted to absolute units first

			Case "psia", "psig"
				AbsoluteConvFact = 1.0# 'Definition of absolute pressure

			Case "psf", "psfa", "psfg"
				AbsoluteConvFact = 1 / 144 '= 0.0069444444 #/ft2/   1 pound force / square foot / (144 in2 / square foot) * (12 in / foot)2 = 1/144 psi per psf

			Case "psfd"
				AbsoluteConvFact = 1 / 144 '= 1 pound force / square foot / (144 in2 / square foot) * (12 in / foot)2  = 1/144 psi per psf

			Case Else
				ShowUnitsConversionErrorMessage("pressure", Convert_To_Units)
				' The original input Pressure is returned here, not the psia value already
				' computed from it.
				Return Pressure
		End Select

		If AbsoluteUnits = -1 Then '*** -1 is true ***
			ConvertPressure = ConvertPressure / AbsoluteConvFact
		Else
			' This subtracts the same ambient that the input side added, so gauge-to-gauge
			' conversions with one LocalPAmbient cancel out. Example: 16.146 psia to barG with
			' ambient 14.696 gives (16.146 - 14.696) / 14.50377 = 0.1 barG.
			If LocalPAmbient >= 0 Then
				ConvertPressure = (ConvertPressure - LocalPAmbient) / AbsoluteConvFact
			Else
				ConvertPressure = (ConvertPressure - SystemData.PAmbientPSIA) / AbsoluteConvFact
			End If
		End If

	End Function

	Friend Function ConvertTemperature(ByVal Temperature As Single, ByVal TemperatureUnits As String, ByVal Convert_To_Units As String) As Single

		'Converts TEMPERATURE from one set of units to another set of units

		If Temperature < GetSpecialOutputFlags(0, True) Then Return Temperature
		If String.IsNullOrWhiteSpace(TemperatureUnits) Then TemperatureUnits = "deg. R"
		If String.IsNullOrWhiteSpace(Convert_To_Units) Then Convert_To_Units = "deg. R"

		TemperatureUnits = TemperatureUnits.Trim
		Convert_To_Units = Convert_To_Units.Trim

		' Identical unit strings return the input unchanged before any lookup, so an unknown unit
		' converted to itself raises no error message.
		If TemperatureUnits = Convert_To_Units Then
			Return Temperature
		End If

		Select Case TemperatureUnits

			Case "deg. C"

				' All inputs go through Rankine first. Example: 20 deg. C gives (20 + 273.15) *
				' 1.8 = 527.67 R, which is 68 deg. F.
				ConvertTemperature = (Temperature + 273.15) * K_TO_R

			Case "deg. F"

				ConvertTemperature = Temperature + 459.67

			Case "deg. K"

				ConvertTemperature = Temperature * K_TO_R

			Case "deg. R"

				ConvertTemperature = Temperature

			Case Else

				ShowUnitsConversionErrorMessage("temperature", TemperatureUnits)
				Return Temperature

		End Select

		Select Case Convert_To_Units

			Case "deg. C"

				ConvertTemperature = (ConvertTemperature / K_TO_R) - 273.15

			Case "deg. F"

				ConvertTemperature = ConvertTemperature - 459.67

			Case "deg. K"

				ConvertTemperature = ConvertTemperature / K_TO_R

			Case "deg. R"

			' An unknown output unit shows the error message but still returns the value already
			' converted to Rankine, not the original input.
			Case Else

				ShowUnitsConversionErrorMessage("temperature", Convert_To_Units)

		End Select

	End Function

	Public Sub CvrtVarLoss(ByRef LossType As Integer, ByRef VarConversion As Single, ByRef CurveFitConstants() As Single)

		'LossType - Parabolic Constants as Factors = 2

		If LossType = 2 Then

			' The array is changed in place and needs elements 1 through 4. Any LossType other
			' than 2 or 3 leaves it untouched.
			CurveFitConstants(1) = CurveFitConstants(1) / VarConversion

			CurveFitConstants(2) = CurveFitConstants(2) / (VarConversion ^ 2)

			' For type 2 the third constant is scaled by the exponent held in element 4, and
			' element 4 itself is left unchanged. Example: VarConversion 2 and element 4 = 1.8
			' divide element 3 by 2^1.8.
			CurveFitConstants(3) = CurveFitConstants(3) / (VarConversion ^ CurveFitConstants(4))

		ElseIf LossType = 3 Then

			'LossType - Parabolic Constants as Coefficients = 3

			CurveFitConstants(1) = CurveFitConstants(1) / (VarConversion ^ 1)

			' Each coefficient is divided by VarConversion raised to its power. Example:
			' VarConversion 2 turns a second coefficient of 8 into 2.
			CurveFitConstants(2) = CurveFitConstants(2) / (VarConversion ^ 2)

			CurveFitConstants(3) = CurveFitConstants(3) / (VarConversion ^ 3)

			CurveFitConstants(4) = CurveFitConstants(4) / (VarConversion ^ 4)

		End If

	End Sub

	Friend Sub DeselectAllUnits(ByRef FamilyType As Integer)

		Dim LCtr As Integer

		' Unit indices run from 1 to NumUnits.
		For LCtr = 1 To UnitFamily(FamilyType).NumUnits
			DisableUnits(FamilyType, LCtr)
		Next

	End Sub

	'Find index of units and disable it
	Friend Sub DisableUnits(ByRef FamilyType As Integer, ByRef Index As Integer)

		Dim UT As UnitType

		UT = UnitFamily(FamilyType).UnitType(Index)

		'If the unit is enabled, disable it
		If UT.Status = 1 Then
			UT.Status = 2
		End If

		UT = Nothing

	End Sub

	Friend Sub EnableUnits(ByRef FamilyType As Integer, ByRef Index As Integer, Optional ByVal OnlyForCurrentSystem As Boolean = False)

		Dim UT As UnitType

		UT = UnitFamily(FamilyType).UnitType(Index)

		' With this flag, a unit is enabled only when its system matches the current one or either
		' side is unitsystemBoth. Otherwise its status is left as it was.
		If OnlyForCurrentSystem Then
			' This is used to disable units that can't be displayed in the main program
			If UT.UnitSystem = ParameterData.UnitSystem Or UT.UnitSystem = unitsystemEnum.unitsystemBoth Or ParameterData.UnitSystem = unitsystemEnum.unitsystemBoth Then
				' Unit system is OK, nothing to do here, unit will be enabled below
			Else
				' Unit system not OK, don't enable or disable this unit
				GoTo cleanup
			End If
		End If

		'If the unit is disabled, enable it
		If UT.Status = 2 Then
			UT.Status = 1
		End If

cleanup:
		UT = Nothing

	End Sub

	Friend Sub FillAndSelectUnits(ByRef LocalControl As RENVEVIACheckedListBox, ByRef FamilyType As Integer,
		 Optional ByVal UseCustomUnits As Boolean = False)

		Dim Ctr As Integer
		Dim LControl As RENVEVIACheckedListBox

		If EXE_Mode Then
			' Outside EXE_Mode errors propagate. In EXE_Mode a failing item is skipped silently.
			On Error Resume Next
		End If

		LControl = LocalControl
		LControl.BindStart()

		For Ctr = 1 To UnitFamily(FamilyType).NumUnits
			' Status 0 units are never listed. Status 1 and 2 units are listed, but only status 1
			' units are checked below.
			If UnitFamily(FamilyType).UnitType(Ctr).Status <> 0 Then
				LControl.RENVEVIAListAdd(If(UseCustomUnits, UnitFamily(FamilyType).UnitType(Ctr).AlternateUnit, UnitFamily(FamilyType).UnitType(Ctr).Name), Ctr)
			End If
		Next

		LControl.BindEnd()

		For Ctr = 1 To UnitFamily(FamilyType).NumUnits
			If UnitFamily(FamilyType).UnitType(Ctr).Status = 1 Then
				' Items are found again by their display text, so names (or alternate names) must
				' be unique within the family. Otherwise the wrong item is checked.
				LControl.SetItemChecked(LControl.RENVEVIAListGetIndex(If(UseCustomUnits, UnitFamily(FamilyType).UnitType(Ctr).AlternateUnit, UnitFamily(FamilyType).UnitType(Ctr).Name)), True)
			End If
		Next

		' This clears the selection so that no item starts highlighted, leaving only the check
		' marks.
		LControl.SelectedIndex = -1

		LControl = Nothing

	End Sub

	Friend Sub FillFamilyTypes(ByRef LocalControl As RENVEVIAListBox, ByRef ShowDefaults As Boolean, ByRef RemoveWordUnits As Boolean)

		'FIND OUT WHAT FAMILY TYPES EXIST FOR THE CHOSEN UNITSFAMILIES FORM IF INSTRUCTED
		'Acquire family types from Units File & Put Them into the list box

		Dim NewLine As String 'NewLine is what is entered into the List, just as a string not the real list
		Dim FamilyNum As Integer
		Dim LControl As RENVEVIAListBox

		If EXE_Mode Then
			On Error Resume Next
		End If

		LControl = LocalControl
		LControl.BindStart()

		' Families are fixed at indices 0 to 44, so UnitFamily must hold at least 45 entries.
		For FamilyNum = 0 To NUM_UNITS
			If UnitFamily(FamilyNum).FamilyStatus = 1 Then 'Only if enabled does the family type get acquired

				NewLine = UnitFamily(FamilyNum).FamilyName

				' String.Replace is case-sensitive and removes every occurrence of " Units", not
				' only a trailing one.
				If RemoveWordUnits Then NewLine = NewLine.Replace(" Units", "")

				If ShowDefaults Then
					' A tab separates the family name from its preferred unit. The list item data
					' is the family index.
					NewLine = NewLine & vbTab & ParameterData.PreferredUnits(FamilyNum)
				End If

				LControl.RENVEVIAListAdd(NewLine, FamilyNum)

			End If
		Next

		LControl.BindEnd()

		LControl = Nothing

	End Sub

	Friend Sub GetBaseArea(ByRef DiaUnits As String, ByRef BaseArea As Single, ByRef BaseAreaUnits As String)

		'calculates area from constant diameter (based on diameter units)

		If EXE_Mode Then
			On Error Resume Next
		End If

		Dim CalcDiaUnits As String
		Dim FoundUnits As String
		Dim Ctr As Integer

		CalcDiaUnits = ParameterData.PreferredUnits(1)

		' inches with an inches2 target needs no scaling, so BaseArea is returned as passed.
		If DiaUnits = "inches" And CalcDiaUnits = "inches2" Then
			BaseAreaUnits = CalcDiaUnits
			Exit Sub
		Else
			If DiaUnits = "None" Then 'diameter units was specfied to be no units
				BaseArea = 0.0
				BaseAreaUnits = ""
			End If
		End If

		FoundUnits = ""
		With UnitFamily(1)
			For Ctr = 1 To .NumUnits
				' This is a substring match, and the first unit in family 1 whose name contains
				' DiaUnits wins, so "inches" also matches "inches2". Unit order in the family
				' decides ties.
				If .UnitType(Ctr).Name.IndexOf(DiaUnits) >= 0 Then
					FoundUnits = .UnitType(Ctr).Name
					Exit For
				End If
			Next Ctr
		End With

		' When no unit matches, BaseArea keeps its incoming value and only the label changes.
		If FoundUnits = "" Then
			BaseAreaUnits = "Sq. " & DiaUnits
		Else
			' The conversion goes through ft2 to reach the preferred area units of family 1.
			BaseArea = BaseArea * Convert_To_Feet_Squared(FoundUnits)
			BaseArea = BaseArea * Convert_From_Feet_Squared(CalcDiaUnits)
			BaseAreaUnits = CalcDiaUnits
		End If

	End Sub

	Friend Function GetDefaultUnits(ByRef FamilyType As Integer, ByRef UnitSystem As Integer, Optional ByVal ForceMetricIfBoth As Boolean = False) As String
		' unitsystemBoth falls back to the SI entry only when ForceMetricIfBoth is set. Otherwise
		' the raw system value indexes the family.
		If UnitSystem = unitsystemEnum.unitsystemBoth And ForceMetricIfBoth Then
			Return UnitFamily(FamilyType)(unitsystemEnum.unitsystemSI)
		Else
			Return UnitFamily(FamilyType)(CType(UnitSystem, unitsystemEnum))
		End If
	End Function

	Friend Function GetUnitFromIndex(ByRef FamilyType As Integer, ByRef UnitIndex As Integer) As String

		'This function returns the name of units associated with a given index and units family

		If FamilyType >= 0 And FamilyType <= 44 Then
			With UnitFamily(FamilyType)
				' Index 0 passes this check. Out-of-range family or index returns the text "None"
				' rather than raising an error.
				If UnitIndex >= 0 And UnitIndex <= .NumUnits Then
					Return UnitFamily(FamilyType).UnitType(UnitIndex).Name
				End If
			End With
		End If

		Return "None"

	End Function

	Public Function GetUnitIndex(ByRef FamilyType As Integer, ByRef FindUnits As String) As Integer

		'This function returns the index of units associated with a given string
		'Units name and units family are passed to the function, -1 if unit name doesn't exist, 0 if not enabled
		'NOTE: PreferredUnits Array should never have a zero (disabled) unit

		Dim Ctr As Integer
		Dim Index As Integer

		Index = -1

		With UnitFamily(FamilyType)
			For Ctr = 1 To .NumUnits
				' The first name match wins, and under Option Compare Text the match ignores case.
				' Status 0 gives 0, and not found gives -1.
				If FindUnits = .UnitType(Ctr).Name Then
					If .UnitType(Ctr).Status = 0 Then
						Index = 0 'New units no longer exists in this units group.
					Else
						Index = Ctr
					End If
					Exit For
				End If
			Next
		End With

		Return Index

	End Function

	'Find index of units and see if it's enabled or not
	Friend Function GetUnitStatus(ByRef FamilyType As Integer, ByRef Index As Integer) As Integer

		' There is no bounds check, so an out-of-range family or index raises an error here.
		GetUnitStatus = UnitFamily(FamilyType).UnitType(Index).Status

	End Function

End Module
