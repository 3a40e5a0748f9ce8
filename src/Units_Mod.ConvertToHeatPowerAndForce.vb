Option Compare Text


Partial Module Units_Mod
#Region "Heat Transfer"
#Region "Convert_To Conductivity"
    'fH&V 23rd Ed p. 11.9
    ''' <summary>
    ''' Converts the given units of Conductivity to Btu/hr-ft-R.
    ''' </summary>
    Friend Function Convert_To_Btu_p_hr_ft_R(ByVal Units As String) As Single
        ' Trimming lets padded unit text match a case. Option Compare Text makes the Select
        ' case-insensitive, so "w/m-k" matches "W/m-K". Two cases that differ only in letter case
        ' cannot both be reached; the first one wins. A Nothing argument throws here before any
        ' lookup.
        Units = Units.Trim
        Select Case Units
            Case "Btu/hr-ft-R" : Return 1.0F
            Case "Btu/s-ft-R" : Return 1.0F * 60 * 60
            Case "Btu-in/s-ft2-R" : Return 1.0F * 25 * 12
            ' 3.964 / 1000 is the same Btu-per-cal value the power table uses. 100 / 3.28084 turns
            ' per cm into per ft, and 1.8 turns per K into per R.
            Case "cal/s-cm-K" : Return 1.0F * 3600 * 3.964 / 1000 * 100 / 3.28084 / 1.8
            Case "lbf/hr-R" : Return 1.0F / 778.169
            Case "lbf/s-R" : Return 1.0F * 3600 / 778.169
            ' The mixed Integer and Double arithmetic is done in Double and rounded to Single on
            ' return, which keeps about seven significant digits. Worked: 1 W/m-K = 3.6 *
            ' 0.94845166 / 1.8 / 3.28084 ≈ 0.578 Btu/hr-ft-R, and kW is 1000 times that.
            Case "kW/m-K" : Return 1000 * 3.6 * 948.45166 / 1000 / 1.8 / 3.28084
            Case "W/m-K" : Return 3.6 * 948.45166 / 1000 / 1.8 / 3.28084
            Case Else : ShowUnitsConversionErrorMessage("thermal conductivity", Units)
        End Select
        ' For an unknown unit the warning is shown and a factor of 1 comes back, so the caller's
        ' value passes through unchanged instead of stopping the run.
        Return 1.0F
    End Function
#End Region
#Region "Convert_To Convection Conductance"
    'fH&V 23rd Ed p. 4.11
    ''' <summary>
    ''' Converts the given units of Convection Conductance to Btu/hr-ft2-R.
    ''' </summary>
    Friend Function Convert_To_Btu_p_hr_ft2_R(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "Btu/hr-ft2-R" : Return 1.0F
            Case "Btu/s-ft2-R" : Return 1.0F * 60 * 60
            Case "kW/m2-K" : Return 1000 * 3.6 * 948.45166 / 1000 / 1.8 / 3.28084 / 3.28084
            ' One more / 3.28084 than the conductivity case turns per m into per ft2 of area: 1
            ' W/m2-K ≈ 0.1762 Btu/hr-ft2-R.
            Case "W/m2-K" : Return 3.6 * 948.45166 / 1000 / 1.8 / 3.28084 / 3.28084
            Case Else : ShowUnitsConversionErrorMessage("convection coefficient", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#Region "Convert_To Enthalpy (Specific Energy)"
    'fH&V 23nd Ed p. 5.1 Table 4
    ''' <summary>
    ''' Converts the given units of Specific Energy (J/kg) to Btu/lbm.
    ''' </summary>
    Friend Function Convert_To_Btu_p_lbm(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "Btu/lbm" : Return 1.0F
            Case "ft-lbf/lbm" : Return 1.0F / 778.169
            ' 948.45166 / 1000 is the same Btu per kJ value as the kW case in the power table, so
            ' 1 kJ/kg ≈ 0.9485 / 2.204623 ≈ 0.4302 Btu/lbm.
            Case "kJ/kg" : Return 1.0F * 948.45166 / 1000 / 2.204623
            Case Else : ShowUnitsConversionErrorMessage("enthalpy", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#Region "Convert_To Specific Heat (Heat Capacity)"
    'fH&V 23rd Ed p. 5.1 Table 4
    ''' <summary>
    ''' Converts the given units of Specific Heat to Btu/lbm-R.
    ''' </summary>
    Friend Function Convert_To_Btu_p_lbm_R(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "Btu/lbm-R" : Return 1.0F
            Case "cal/g-K" : Return 1.0F * 3.964 / 1000 * 453.5923 / 1.8
            Case "ft-lbf/lbm-R" : Return 1.0F / 778.169
            ' Dividing by 1.8 turns per K into per R: 1 kJ/kg-K ≈ 0.2390 Btu/lbm-R.
            Case "kJ/kg-K" : Return 1.0F * 948.45166 / 1000 / 2.204623 / 1.8
            Case Else : ShowUnitsConversionErrorMessage("specific heat", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#End Region
#Region "Power and Energy"
#Region "Convert_To Energy per time into Btu/sec"
    'The Encyclopdia Britannica. (2023, July 17). Unit of power. Encyclopdia Britannica. https://www.britannica.com/science/watt
    ''' <summary>
    ''' Converts the given units of power/energy to Btu/s.
    ''' </summary>
    Friend Function Convert_To_Btu_p_s(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "Btu/day" : Return 1.0F / 24 / 60 / 60
            Case "Btu/hr" : Return 1.0F / 60 / 60
            Case "Btu/min" : Return 1.0F / 60
            Case "Btu/s" : Return 1.0F
            Case "ft-lbf/day" : Return 1.0F / 778.169 / 24 / 60 / 60
            Case "ft-lbf/hr" : Return 1.0F / 778.169 / 60 / 60
            Case "ft-lbf/min" : Return 1.0F / 778.169 / 60
            Case "ft-lbf/s" : Return 1.0F / 778.169
            Case "hp" : Return 1.0F * 0.7069
            Case "kJ/day" : Return 1.0F * 948.45166 / 1000 / 24 / 60 / 60
            Case "kJ/hr" : Return 1.0F * 948.45166 / 1000 / 60 / 60
            Case "kW" : Return 1.0F * 948.45166 / 1000
            Case "MW" : Return 1.0F * 948.45166
            ' 1 W = 948.45166 / 10^6 ≈ 9.485e-4 Btu/s, so MW carries the bare 948.45166.
            Case "W" : Return 1.0F * 948.45166 / 1000 / 1000
            Case "cal/s" : Return 1.0F * 3.964 / 1000
            Case "cal/min" : Return 1.0F * 3.964 / 1000 / 60
            Case "cal/hr" : Return 1.0F * 3.964 / 1000 / 60 / 60
            Case "cal/day" : Return 1.0F * 3.964 / 1000 / 24 / 60 / 60
            Case "kcal/s" : Return 1.0F * 3.964
            Case "kcal/min" : Return 1.0F * 3.964 / 60
            Case "kcal/hr" : Return 1.0F * 3.964 / 60 / 60
            Case "kcal/day" : Return 1.0F * 3.964 / 24 / 60 / 60
            Case Else : ShowUnitsConversionErrorMessage("energy", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#Region "Convert_To Energy per time per area into Btu/sec ft2"
    'fH&V 23rd Ed p. 11.9
    ''' <summary>
    ''' Converts the given units of power/energy per time per area (heat flux) to Btu/s-ft2.
    ''' </summary>
    Friend Function Convert_To_Btu_p_s_ft2(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "Btu/hr-ft2" : Return 1.0F / 60 / 60
            Case "Btu/hr-in2" : Return 1.0F / 60 / 60 * 12 * 12
            Case "Btu/s-ft2" : Return 1.0F
            Case "Btu/s-in2" : Return 1.0F * 12 * 12
            Case "lbf/s-ft" : Return 1.0F / 778.169
            Case "lbf/s-in" : Return 1.0F / 778.169 * 12
            ' 12 * 12 * 2.54 * 2.54 ≈ 929.03 cm2 per ft2, and the further / 100 / 100 gives ≈
            ' 0.0929 m2 per ft2. Worked: 1 kW/m2 ≈ 0.9485 * 0.0929 ≈ 0.0881 Btu/s-ft2.
            Case "kJ/hr-cm2" : Return 1.0F * 948.45166 / 1000 / 60 / 60 * 12 * 12 * 2.54 * 2.54
            Case "kJ/hr-m2" : Return 1.0F * 948.45166 / 1000 / 60 / 60 * 12 * 12 * 2.54 * 2.54 / 100 / 100
            Case "kW/cm2" : Return 1.0F * 948.45166 / 1000 * 12 * 12 * 2.54 * 2.54
            Case "kW/m2" : Return 1.0F * 948.45166 / 1000 * 12 * 12 * 2.54 * 2.54 / 100 / 100
            Case "MW/cm2" : Return 1.0F * 948.45166 * 12 * 12 * 2.54 * 2.54
            Case "MW/m2" : Return 1.0F * 948.45166 * 12 * 12 * 2.54 * 2.54 / 100 / 100
            Case "W/cm2" : Return 1.0F * 948.45166 / 1000 / 1000 * 12 * 12 * 2.54 * 2.54
            Case "W/m2" : Return 1.0F * 948.45166 / 1000 / 1000 * 12 * 12 * 2.54 * 2.54 / 100 / 100
            Case Else : ShowUnitsConversionErrorMessage("heat flux", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#Region "Convert_To Energy per time per length into Btu/sec feet"
    'fH&V 23rd Ed p. 11.9
    ''' <summary>
    ''' Converts the given units of power/energy per time per length (heat flux per unit length) 
    ''' to Btu/s-ft.
    ''' </summary>
    Friend Function Convert_To_Btu_p_s_ft(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "Btu/hr-ft" : Return 1.0F / 60 / 60
            Case "Btu/hr-in" : Return 1.0F / 60 / 60 * 12
            Case "Btu/s-ft" : Return 1.0F
            Case "Btu/s-in" : Return 1.0F * 12
            Case "kW/cm" : Return 1.0F * 948.45166 / 1000 * 12 * 2.54
            Case "kW/ft" : Return 1.0F * 948.45166 / 1000
            Case "kW/m" : Return 1.0F * 948.45166 / 1000 / 3.28084
            Case "W/cm" : Return 1.0F * 948.45166 / 1000 / 1000 * 12 * 2.54
            Case "W/ft" : Return 1.0F * 948.45166 / 1000 / 1000
            ' 12 * 2.54 / 100 is 0.3048 m per ft, giving 1 W/m ≈ 2.89e-4 Btu/s-ft. kW/m reaches
            ' the same scale through / 3.28084.
            Case "W/m" : Return 1.0F * 948.45166 / 1000 / 1000 / 100 * 12 * 2.54
            Case Else : ShowUnitsConversionErrorMessage("heat flux", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#End Region
#Region "Fluid Statics and Mass Flow"
#Region "Convert_To Volumetric Flow Rate into cubic feet per second"
    'Wikipedia contributors. (2022, December 20). Gallon. In Wikipedia, The Free Encyclopedia. 
    '  Retrieved December 27, 2022, from https://en.wikipedia.org/wiki/Gallon
    ''' <summary>
    ''' Converts the given units of Volumetric Flow Rate to cubic feet per second.
    ''' </summary>
    ''' <remarks>cfs=cubic feet per second</remarks>
    Friend Function Convert_To_CFS(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "acre-ft/sec" : Return 1.0F * 43560
            Case "acre-ft/min" : Return 1.0F * 43560 / 60
            Case "acre-ft/hr" : Return 1.0F * 43560 / 60 / 60
            Case "acre-ft/day" : Return 1.0F * 43560 / 24 / 60 / 60
            Case "barrels/sec" : Return 1.0F * 5.614426
            Case "barrels/min" : Return 1.0F * 5.614426 / 60
            Case "barrels/hr" : Return 1.0F * 5.614426 / 60 / 60
            Case "barrels/day" : Return 1.0F * 5.614426 / 24 / 60 / 60
            ' 2.54^3 * 12^3 ≈ 28317 cm3 per ft3, so 1 liter ≈ 0.03531 ft3 and 1 m3 ≈ 35.31 ft3.
            Case "cm3/sec" : Return 1.0F / 2.54 / 2.54 / 2.54 / 12 / 12 / 12
            Case "cm3/min" : Return 1.0F / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 / 60
            Case "cm3/hr" : Return 1.0F / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 / 60 / 60
            Case "ft3/sec" : Return 1.0F
            Case "ft3/min" : Return 1.0F / 60
            Case "ft3/hr" : Return 1.0F / 60 / 60
            Case "ft3/day" : Return 1.0F / 24 / 60 / 60
            ' 231 in3 per US gallon over 1728 in3 per ft3 gives 0.13368 ft3. So 1 gal/min ≈
            ' 0.002228 cfs, and gal-UK is 1.201 times the US value.
            Case "gal/sec" : Return 1.0F * 231 / 12 / 12 / 12
            Case "gal/min" : Return 1.0F * 231 / 12 / 12 / 12 / 60
            Case "gal/hr" : Return 1.0F * 231 / 12 / 12 / 12 / 60 / 60
            Case "gal/day" : Return 1.0F * 231 / 12 / 12 / 12 / 24 / 60 / 60
            Case "gal-UK/sec" : Return 1.0F * 231 / 12 / 12 / 12 * 1.201
            Case "gal-UK/min" : Return 1.0F * 231 / 12 / 12 / 12 * 1.201 / 60
            Case "gal-UK/hr" : Return 1.0F * 231 / 12 / 12 / 12 * 1.201 / 60 / 60
            Case "gal-UK/day" : Return 1.0F * 231 / 12 / 12 / 12 * 1.201 / 24 / 60 / 60
            Case "in3/sec" : Return 1.0F / 12 / 12 / 12
            Case "in3/min" : Return 1.0F / 12 / 12 / 12 / 60
            Case "in3/hr" : Return 1.0F / 12 / 12 / 12 / 60 / 60
            Case "liter/sec" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12
            Case "liter/min" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 / 60
            Case "liter/hr" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 / 60 / 60
            Case "m3/sec" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 * 1000
            Case "m3/min" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 * 1000 / 60
            Case "m3/hr" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 * 1000 / 60 / 60
            Case "m3/day" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 * 1000 / 24 / 60 / 60
            ' MGD is a million US gallons per day: 1e6 * 0.13368 / 86400 ≈ 1.547 cfs.
            Case "MGD" : Return 1000000.0F * 231 / 12 / 12 / 12 / 24 / 60 / 60
            Case "mm3/sec" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 / 1000000
            Case "mm3/min" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 / 1000000 / 60
            Case "mm3/hr" : Return 1.0F * 1000 / 2.54 / 2.54 / 2.54 / 12 / 12 / 12 / 1000000 / 60 / 60
            Case Else : ShowUnitsConversionErrorMessage("volumetric flow rate", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#End Region
#Region "Forces and Moments"
#Region "Convert_To Force into Pounds Force"
    ''' <summary>
    ''' Converts the given Units of Force to Pounds Force
    ''' </summary>
    Public Function Convert_To_lbf(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            ' Every N conversion in this file uses 9.81 as gravity: 1 N ≈ 2.204623 / 9.81 ≈ 0.2247
            ' lbf, and 1 kgf = 2.204623 lbf.
            Case "N" : Return 1.0F * 2.204623 / 9.81
            Case "kN" : Return 1.0F * 2.204623 / 9.81 * 1000
            Case "kip" : Return 1.0F * 1000
            Case "lbf" : Return 1.0F
            Case "kgf" : Return 1.0F * 2.204623
            Case "oz" : Return 1.0F / 16
            Case Else : ShowUnitsConversionErrorMessage("force", Units)
        End Select
        Return 1.0F
    End Function
    ''' <summary>
    ''' Converts the given units of Force to Pounds Force.
    ''' </summary>
    ''' <returns>1 lbf = __[Units]</returns>
    Friend Function Convert_From_lbf(ByVal Units As String) As Single
        ' Each case must stay the reciprocal of the same case in Convert_To_lbf, so a value
        ' converted in and back out is unchanged to Single rounding.
        Units = Units.Trim
        Select Case Units
            Case "N" : Return 1.0F * 9.81 / 2.204623
            Case "kN" : Return 1.0F * 9.81 / 2.204623 / 1000
            Case "kip" : Return 1.0F / 1000
            Case "lbf" : Return 1.0F
            Case "kgf" : Return 1.0F / 2.204623
            Case "oz" : Return 1.0F * 16
            Case Else : ShowUnitsConversionErrorMessage("force", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#Region "Convert_From Spring Constant (linear or rotary modulus) into pound (force) per foot"
    'fH&V 23rd Ed p. 2.12
    ''' <summary>
    ''' Converts from the given units of linear or rotary modulus to lbf/ft.
    ''' </summary>
    ''' <returns>1 lbf/ft = [result value] [Units]</returns>
    ''' <remarks>lbf/ft can be thought of as a linear modulus (in tension, compression or 
    ''' deflecting length-wise) or as a rotary modulus (in twisting).</remarks> 
    Public Function Convert_From_lbf_p_ft(ByVal Units As String) As Single
        ' Each case is the reciprocal of its case in Convert_To_lbf_p_ft, so change or add units
        ' in both together. Worked: 1 lbf/ft ≈ 9.81 / 2.204623 / 30.48 * 100 ≈ 14.60 N/m.
        Units = Units.Trim
        Select Case Units
            Case "lbf/in" : Return 1.0F / 12
            Case "lbf/ft" : Return 1.0F
            Case "kgf/cm" : Return 1.0F / 2.204623 / 12 / 2.54
            Case "kgf/mm" : Return 1.0F / 2.204623 / 12 / 2.54 / 10
            Case "kgf/m" : Return 1.0F / 2.204623 / 12 / 2.54 * 100
            Case "oz/in" : Return 1.0F * 16 / 12
            Case "oz/ft" : Return 1.0F * 16
            Case "N/cm" : Return 1.0F * 9.81 / 2.204623 / 12 / 2.54
            Case "N/mm" : Return 1.0F * 9.81 / 2.204623 / 12 / 2.54 / 10
            Case "N/m" : Return 1.0F * 9.81 / 2.204623 / 12 / 2.54 * 100
            Case Else : ShowUnitsConversionErrorMessage("linear spring", Units)
        End Select
        Return 1.0F
    End Function
    ''' <summary>
    ''' Converts to the given units of linear or rotary modulus from lbf/ft.
    ''' </summary>
    ''' <returns>1 [Units] = [result value] lbf/ft</returns>
    ''' <remarks>lbf/ft can be thought of as a linear modulus (in tension, compression or 
    ''' deflecting length-wise) or as a rotary modulus (in twisting).</remarks> 
    Public Function Convert_To_lbf_p_ft(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "lbf/in" : Return 1.0F * 12
            Case "lbf/ft" : Return 1.0F
            ' 12 * 2.54 is 30.48 cm per ft, so 1 kgf/cm ≈ 2.204623 * 30.48 ≈ 67.2 lbf/ft.
            Case "kgf/cm" : Return 1.0F * 2.204623 * 12 * 2.54
            Case "kgf/mm" : Return 1.0F * 2.204623 * 12 * 2.54 * 10
            Case "kgf/m" : Return 1.0F * 2.204623 * 12 * 2.54 / 100
            Case "oz/in" : Return 1.0F * 12 / 16
            Case "oz/ft" : Return 1.0F / 16
            Case "N/cm" : Return 1.0F * 2.204623 / 9.81 * 12 * 2.54
            Case "N/mm" : Return 1.0F * 2.204623 / 9.81 * 12 * 2.54 * 10
            Case "N/m" : Return 1.0F * 2.204623 / 9.81 * 12 * 2.54 / 100
            Case Else : ShowUnitsConversionErrorMessage("linear spring", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#Region "Convert_From Torque into pound-force-foot"
    ''' <summary>
    ''' Converts from the given Units of Torque into pound-force-foot.
    ''' </summary>
    ''' <returns>1 lbf-ft = [result value] [Units]</returns>
    Friend Function Convert_From_lbf_ft(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            ' kg-m takes no 9.81 factor, so it is read as kilogram-force metres with 0.3048 m per
            ' ft. That gives 1 lbf-ft ≈ 0.1383 kg-m and ≈ 1.356 N-m.
            Case "kg-m" : Return 1.0F / 2.204623 * 12 * 2.54 / 100
            Case "N-m" : Return 1.0F * 9.81 / 2.204623 * 12 * 2.54 / 100
            Case "lbf-ft" : Return 1.0F
            Case "lbf-in" : Return 1.0F * 12
            Case Else : ShowUnitsConversionErrorMessage("torque", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#End Region
#Region "Temperature"
#Region "Convert_To Temperature difference into Delta Rankine"
    ''' <summary>
    ''' Converts the given Units of Temperature into Delta Rankine.
    ''' </summary>
    ''' <returns>1 [Units] = [result value] delta R</returns>
    Public Function Convert_To_DeltaRankine(ByVal Units As String) As Single
        ' Units is trimmed here, like the other converters, so " deg. C" with a space still
        ' matches its case.
        Units = Units.Trim
        Select Case Units
            ' These are difference factors only. A 10 deg. C rise is 18 delta R, but an absolute
            ' Celsius or Fahrenheit reading also needs an offset that this function does not
            ' apply.
            Case "deg. C" : Return 1.8F
            Case "deg. F" : Return 1.0F
            Case "deg. K" : Return 1.8F
            Case "deg. R" : Return 1.0F
            Case Else : ShowUnitsConversionErrorMessage("temperature", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#End Region
#Region "Units of Length"
#Region "Convert_To Length/Thickness into Feet"
    ''' <summary>
    ''' Converts the given units of length to feet.
    ''' </summary>
    ''' <returns>1 [Units] = [result value] ft</returns>
    Friend Function Convert_To_Feet(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "cm" : Return 1.0F / 2.54 / 12
            Case "feet" : Return 1.0F
            Case "inches" : Return 1.0F / 12
            ' 100000 cm per km over 30.48 cm per ft gives ≈ 3280.8 ft, and 1 meter ≈ 3.2808 ft.
            Case "km" : Return 1.0F * 100000 / 2.54 / 12
            Case "meters" : Return 1.0F * 100 / 2.54 / 12
            Case "miles" : Return 1.0F * 5280
            Case "mm" : Return 1.0F / 10 / 2.54 / 12
            Case "microinches" : Return 1.0F / 1000000 / 12
            Case "microns" : Return 1.0F / 10000 / 2.54 / 12
            Case Else : ShowUnitsConversionErrorMessage("length", Units)
        End Select
        Return 1.0F
    End Function
#End Region
#End Region
End Module
