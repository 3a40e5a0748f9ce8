' Each function turns a unit name into a Single factor that converts a value held in one fixed
' base unit (Btu/hr-ft2-R, Btu/lbm, Btu/lbm-R, Btu/s, Btu/s-ft2, Btu/s-ft, ft3/s, delta Rankine,
' feet, ft3, ft2, ft/s, ft/s2 or hr-R/Btu) into that unit by multiplication. The functions share
' no state and can be called in any order. Option Compare Text makes every Select Case match
' ignore letter case, so "KW" and "kw" both hit the "kW" case. Any name that is not listed raises
' ShowUnitsConversionErrorMessage and returns 1.0, which leaves the value unchanged.
Option Compare Text

Partial Module Units_Mod

    ''' <summary>
    ''' Base unit is Btu/hr-ft2-R, so its own case is 1.0. For example, 10 Btu/hr-ft2-R times
    ''' 5.6744647 gives about 56.74 W/m2-K, and the kW entry is that factor divided by 1000.
    ''' </summary>
    Friend Function Convert_From_Btu_p_hr_ft2_R(ByVal Units As String) As Single

        ' Units is ByVal, so trimming rebinds only the local copy and the caller's string is left
        ' as it was. A Nothing argument throws NullReferenceException here, before the message
        ' routine is ever reached.
        Units = Units.Trim

        Select Case Units
            Case "Btu/hr-ft2-R" : Return 1.0
            Case "Btu/s-ft2-R" : Return 2.7777778E-4
            Case "kW/m2-K" : Return 5.6744646E-3
            Case "W/m2-K" : Return 5.6744647
            ' Returning 1.0 after the message lets the calling arithmetic carry on with the value
            ' passed through unconverted, rather than stopping.
            Case Else
                ShowUnitsConversionErrorMessage("convection coefficient", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Factor from Btu/lbm. The ft-lbf entry 778.16925 is the same Btu-to-ft-lbf constant used in
    ''' the Btu/s, Btu/lbm-R and Btu/s-ft2 tables.
    ''' </summary>
    Friend Function Convert_From_Btu_p_lbm(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "Btu/lbm" : Return 1.0
            Case "ft-lbf/lbm" : Return 778.16925
            Case "kJ/kg" : Return 2.3244443
            Case Else
                ShowUnitsConversionErrorMessage("enthalpy", Units)
                Return 1.0
        End Select

    End Function
    ''' <summary>
    ''' Factor from Btu/lbm-R; the mass and temperature parts of each target unit both scale, so
    ''' only the energy ratio is left in each entry.
    ''' </summary>
    Friend Function Convert_From_Btu_p_lbm_R(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "Btu/lbm-R" : Return 1.0
            Case "cal/g-K" : Return 1.0010902
            Case "ft-lbf/lbm-R" : Return 778.16925
            Case "kJ/kg-K" : Return 4.1839995
            Case Else
                ShowUnitsConversionErrorMessage("specific volume", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Base unit Btu/s; each time variant scales by seconds per period, for example Btu/hr = 1 ×
    ''' 3600 and Btu/day = 1 × 86400.
    ''' </summary>
    Friend Function Convert_From_Btu_p_s(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "Btu/day" : Return 8.64E4
            Case "Btu/hr" : Return 3.6E3
            ' The ! suffix makes this a Single literal. Entries without it are Double literals and
            ' are narrowed to Single on return, so digits beyond about seven are dropped.
            Case "Btu/min" : Return 60.0!
            Case "Btu/s" : Return 1.0
            Case "ft-lbf/day" : Return 6.723382E7
            Case "ft-lbf/hr" : Return 2.8014092E6
            Case "ft-lbf/min" : Return 46690.156
            Case "ft-lbf/s" : Return 778.16925
            Case "hp" : Return 1.4146272
            Case "kJ/day" : Return 9.109584E4
            Case "kJ/hr" : Return 3.79566E3
            Case "kW" : Return 1.05435
            Case "MW" : Return 1.05435E-3
            Case "W" : Return 1054.35

                'Pressure Velocity Parameter Base Unit Equivalent Conversions from Btu/s
            Case "cal/s" : Return 252.27043
            ' Traced from cal/s, 252.27043 × 60 = 15136.226; the hr and day entries follow by 3600
            ' and 86400, and each kcal entry is its cal entry divided by 1000.
            Case "cal/min" : Return 1.5136226E4
            Case "cal/hr" : Return 9.08173560000001E+05
            Case "cal/day" : Return 2.17961664000001E+07
            Case "kcal/s" : Return 2.5227043E-01
            Case "kcal/min" : Return 15.136226
            Case "kcal/hr" : Return 908.173560000001
            Case "kcal/day" : Return 2.17961664E4
                '--------------------------------------------------------------------------


            Case Else
                ShowUnitsConversionErrorMessage("energy", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Base unit Btu/s-ft2. Entries per in2 divide by 144, so Btu/s-in2 = 1/144 ≈ 6.944444E-3, and
    ''' Btu/hr-in2 = 3600/144 = 25.
    ''' </summary>
    Friend Function Convert_From_Btu_p_s_ft2(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "Btu/hr-ft2" : Return 3.6E3
            Case "Btu/hr-in2" : Return 24.999998
            Case "Btu/s-ft2" : Return 1.0
            Case "Btu/s-in2" : Return 6.944444E-3
            Case "lbf/s-ft" : Return 778.16925
            Case "lbf/s-in" : Return 64.847435
            Case "kJ/hr-cm2" : Return 4.0856147
            Case "kJ/hr-m2" : Return 40856.15
            ' Going from m2 to cm2 divides by 10,000, so kW/m2 11.348929 becomes 1.1348929E-3
            ' kW/cm2.
            Case "kW/cm2" : Return 1.1348929E-3
            Case "kW/m2" : Return 11.348929
            Case "MW/cm2" : Return 1.134893E-6
            Case "MW/m2" : Return 1.1348929E-2
            Case "W/cm2" : Return 1.134893
            Case "W/m2" : Return 11348.93
            Case Else
                ShowUnitsConversionErrorMessage("heat flux", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Base unit Btu/s per foot of length. Per-inch targets divide by 12, so Btu/hr-in = 3600/12 =
    ''' 300.
    ''' </summary>
    Friend Function Convert_From_Btu_p_s_ft(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "Btu/hr-ft" : Return 3.6E3
            Case "Btu/hr-in" : Return 300.0!
            Case "Btu/s-ft" : Return 1.0
            Case "Btu/s-in" : Return 8.333333E-2
            ' Derived from kW/ft 1.05435 divided by 30.48 cm per foot, which gives about
            ' 3.4591537E-2.
            Case "kW/cm" : Return 3.4591537E-2
            Case "kW/ft" : Return 1.05435
            Case "kW/m" : Return 3.4591537
            Case "W/cm" : Return 34.591537
            Case "W/ft" : Return 1054.35
            Case "W/m" : Return 3459.1536
            Case Else
                ShowUnitsConversionErrorMessage("power per length", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Base unit ft3/s. Each target is its volume factor from Convert_From_Feet_Cubed times the
    ''' seconds per period; for gal/min that is 7.480517 × 60 ≈ 448.83102.
    ''' </summary>
    Friend Function Convert_From_CFS(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "acre-ft/sec" : Return 2.2956841E-5
            Case "acre-ft/min" : Return 1.3774105E-3
            Case "acre-ft/hr" : Return 8.2644628E-2
            Case "acre-ft/day" : Return 1.983471
            Case "barrels/sec" : Return 0.1781126
            Case "barrels/min" : Return 10.686756
            Case "barrels/hr" : Return 641.20526
            Case "barrels/day" : Return 15388.929
            Case "cm3/sec" : Return 28316.844
            Case "cm3/min" : Return 1.6990106E6
            Case "cm3/hr" : Return 1.0194064E8
            Case "ft3/sec" : Return 1.0
            Case "ft3/min" : Return 60.0
            Case "ft3/hr" : Return 3.6E3
            Case "ft3/day" : Return 8.64E4
            Case "gal/sec" : Return 7.480517
            Case "gal/min" : Return 448.83102
            Case "gal/hr" : Return 26929.861
            Case "gal/day" : Return 646316.7
            Case "gal-UK/sec" : Return 6.2285739
            Case "gal-UK/min" : Return 373.71442
            Case "gal-UK/hr" : Return 22422.865
            Case "gal-UK/day" : Return 538148.75
            Case "in3/sec" : Return 1.728E3
            Case "in3/min" : Return 1.0368E5
            Case "in3/hr" : Return 6.2208E6
            Case "liter/sec" : Return 28.316843
            Case "liter/min" : Return 1699.0106
            Case "liter/hr" : Return 101940.64
            Case "m3/sec" : Return 2.8316844E-2
            Case "m3/min" : Return 1.6990106
            Case "m3/hr" : Return 101.940636
            Case "m3/day" : Return 2446.5754
            ' MGD is matched only by this exact name, apart from case. Its factor equals gal/day
            ' 646316.7 divided by one million.
            Case "MGD" : Return 0.64631665
            Case "mm3/sec" : Return 2.8316844E7
            Case "mm3/min" : Return 1.6990107E9
            Case "mm3/hr" : Return 1.0194064E11

            Case Else
                ShowUnitsConversionErrorMessage("volumetric flow rate", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Only temperature differences are handled, so no offsets are added. F and R steps are the
    ''' same size, and C and K steps are 1.8 times larger, so 9 delta R gives 9 / 1.8 = 5 delta C.
    ''' </summary>
    Friend Function Convert_From_DeltaRankine(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "deg. C" : Return 1.0 / 1.8
            Case "deg. F" : Return 1.0
            Case "deg. K" : Return 1.0 / 1.8
            Case "deg. R" : Return 1.0
            Case Else
                ShowUnitsConversionErrorMessage("temperature difference", Units)
                Return 1.0
        End Select

    End Function

    Friend Function Convert_From_Feet(ByVal Units As String) As Single

        'Copied and pasted from MathCad
        'Converts FROM feet.  It is a one-liner
        'Given a variable in feet, we want it in Units.

        Units = Units.Trim

        Select Case Units
            Case "cm" : Return 30.48!
            Case "feet" : Return 1.0
            Case "inches" : Return 12.000001!
            Case "km" : Return 0.0003048!
            Case "meters" : Return 0.3048!
            Case "miles" : Return 0.00018939393!
            Case "mm" : Return 304.8!
            Case "microinches" : Return 12000000.0!
            Case "microns" : Return 304800.0!
            Case Else
                ShowUnitsConversionErrorMessage("length", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Metric entries follow from 0.3048 cubed = 0.028316844 m3. Liter multiplies that by 1000, and
    ''' cm3 and ml both multiply it by 1,000,000.
    ''' </summary>
    Friend Function Convert_From_Feet_Cubed(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "acre-ft" : Return 2.2956841E-5
            Case "barrels" : Return 0.1781126
            Case "cm3" : Return 28316.844
            Case "feet3" : Return 1.0
            Case "gal" : Return 7.480517
            Case "gal-UK" : Return 6.2285739
            Case "inches3" : Return 1728.0002
            Case "liter" : Return 28.316843
            Case "meters3" : Return 0.028316844
            Case "ml" : Return 28316.844
            Case "mm3" : Return 28316844.0!
            Case Else
                ShowUnitsConversionErrorMessage("volume", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Each factor is the length factor from Convert_From_Feet squared, so meters2 = 0.3048² =
    ''' 0.09290303 and cm2 = 30.48² ≈ 929.03.
    ''' </summary>
    Friend Function Convert_From_Feet_Squared(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "cm2" : Return 929.03033
            Case "feet2" : Return 1.0!
            Case "inches2" : Return 144.00002!
            Case "meters2" : Return 0.09290303!
            Case "mm2" : Return 92903.03!
            Case Else
                ShowUnitsConversionErrorMessage("area", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Per-period entries multiply the length factor by the seconds in the period; km/hr = 3.048E-4
    ''' × 3600 ≈ 1.0972799, and miles/hr = 3600/5280 ≈ 0.6818182.
    ''' </summary>
    Friend Function Convert_From_FPS(ByVal Units As String) As Single

        'This is a one-liner

        'Given a variable in FPS, we want it in Units.

        Units = Units.Trim

        Select Case Units
            Case "cm/sec" : Return 3.048E1
            Case "cm/min" : Return 1828.7999!
            Case "cm/hr" : Return 109728.0!
            Case "feet/sec" : Return 1.0
            Case "feet/min" : Return 60.0
            Case "feet/hr" : Return 3600.0
            Case "feet/day" : Return 86400.0
            Case "km/sec" : Return 3.048E-4
            Case "km/min" : Return 0.018288!
            Case "km/hr" : Return 1.0972799!
            Case "km/day" : Return 26.334719!
            Case "miles/hr" : Return 0.6818182!
            Case "miles/day" : Return 16.363636!
            Case "meters/sec" : Return 3.048E-1 'v6.5 - ft/s to m/s
            Case "meters/min" : Return 18.288!
            Case "meters/hr" : Return 1097.2799!
            Case "meters/day" : Return 26334.719!
            Case "inches/sec" : Return 12.000001
            Case "inches/min" : Return 720.0!
            Case Else
                ShowUnitsConversionErrorMessage("velocity", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Acceleration carries time squared, so each per-minute case multiplies its per-second factor
    ''' by 60² = 3600, computed at run time. Thus cm/min2 gives 30.48 × 3600 = 109728.
    ''' </summary>
    Friend Function Convert_From_ft_p_sec2(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "cm/sec2" : Return 30.48!
            Case "cm/min2" : Return 30.48! * (60.0! ^ 2)
            Case "feet/sec2" : Return 1!
            Case "feet/min2" : Return 1! * (60.0! ^ 2)
            Case "meters/sec2" : Return 0.3048!
            Case "meters/min2" : Return 0.3048! * (60.0! ^ 2)
            Case "inches/sec2" : Return 12.000001
            Case "inches/min2" : Return 12.000001 * (60.0! ^ 2)
            Case Else
                ShowUnitsConversionErrorMessage("acceleration", Units)
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Base unit hr-R/Btu. Changing hours to seconds multiplies by 3600, so 2 hr-R/Btu becomes 7200
    ''' s-R/Btu.
    ''' </summary>
    Friend Function Convert_From_hr_R_p_Btu(ByVal Units As String) As Single

        Units = Units.Trim

        Select Case Units
            Case "hr-R/Btu" : Return 1.0!
            Case "s-R/Btu" : Return 3600.0!
            Case "K/kW" : Return 146.366E-6
            Case "K/W" : Return 1.4636599E-7!
            Case Else
                ShowUnitsConversionErrorMessage("thermal resistance", Units)
                Return 1.0
        End Select

    End Function

End Module
