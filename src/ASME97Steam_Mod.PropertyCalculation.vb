Option Strict Off
Option Explicit On

Imports System.Math

Partial Module ASME97Steam_Mod

    Private Const PC As Double = 22.064
    ''' <summary>
    ''' VC is the critical specific volume, 1 / 322 m3/kg.
    ''' </summary>
    Private Const VC As Double = 0.003105590062111801
    Private Const HC As Double = 2087.5
    Private Const SC As Double = 4.41202148223476
    Private Const TMIN As Double = 273.15
    Private Const PMIN As Double = 0.0006112
    Private Const P5max As Double = 10 'MPa
    Private Const P3Min As Double = 16.529 'MPa
    Private Const SvMax As Double = 9.1558
    Private Const Sfmin As Double = -0.0002
    Private Const VvMax As Double = 206.14
    Private Const VfMin As Double = 0.0010002
    Private Const HvMax As Double = 2803.3
    Private Const HfMin As Double = -0.042

    ''' <summary>
    ''' TStar5 is used as the iteration limit in IterateToGetPamseDasmeRegion3.
    ''' </summary>
    Private Const TStar5 As Integer = 1000

    Private Function GetPhiDeltaDelta(ByRef CurrentRegion As Integer, ByRef TauVal As Double, ByRef DeltaVal As Double) As Double
        Dim k As Integer

        Select Case CurrentRegion
            Case 3
                ' Region 3 second delta derivative. The leading n1·ln(delta) term contributes -n1
                ' / delta^2, and each remaining term contributes I·(I-1)·delta^(I-2)·tau^J. Any
                ' other region returns 0. The coefficient arrays must already hold the region 3
                ' set.
                GetPhiDeltaDelta = -SmallN(1) / (DeltaVal ^ 2)
                For k = 2 To NumInterpValues
                    GetPhiDeltaDelta = GetPhiDeltaDelta + SmallN(k) * CapI(k) * (CapI(k) - 1) _
                        * (DeltaVal ^ (CapI(k) - 2)) * (TauVal ^ CapJ(k))
                Next k
        End Select
    End Function

    Private Function GetP23Boundary(ByRef Tlocal As Double) As Double
        ' This is the region 2-3 boundary pressure in MPa as a quadratic in T in K. At T1max =
        ' 623.15 K it gives 348.052 - 727.332 + 395.809 = 16.529 MPa, which equals P3Min.
        GetP23Boundary = 348.05185628969 + (-1.1671859879975) * Tlocal + 0.0010192970039326 * Tlocal ^ 2

    End Function

    Private Function GetRegion97_DEAD(ByRef Pasme As Double, ByRef PIsExact As Boolean, ByRef Tasme As Double, ByRef TIsExact As Boolean) As Integer
    End Function
    ''' <summary>
    ''' Saturation pressure in MPa from temperature in K, valid from TMIN up to the critical
    ''' temperature of 647.096 K. The quadratic is solved for P^(1/4) in the form 2C / (-B + sqrt),
    ''' which avoids cancellation, and the result is raised to the fourth power. For example, 500 K
    ''' gives about 2.639 MPa.
    ''' </summary>
    Private Function GetPsat(ByRef TSat As Double) As Double
        Dim Theta As Double, A_Renamed As Double, B_Renamed As Double, C_Renamed As Double

        Theta = TSat + (-0.23855557567849) / (TSat - 650.17534844798)
        A_Renamed = Theta ^ 2 + 1167.0521452767 * Theta + -724213.16703206
        B_Renamed = -17.073846940092 * Theta ^ 2 + 12020.82470247 * Theta + -3.2325550322333E+06
        C_Renamed = 14.91510861353 * Theta ^ 2 + -4823.2657361591 * Theta + 405113.40542057

        GetPsat = B_Renamed ^ 2 - 4 * A_Renamed * C_Renamed
        ' When the discriminant is not positive, the root term is dropped so the result stays
        ' finite instead of becoming NaN.
        If GetPsat > 0 Then
            GetPsat = 2 * C_Renamed / (-B_Renamed + System.Math.Sqrt(GetPsat))
        Else
            GetPsat = 2 * C_Renamed / (-B_Renamed)
        End If

        GetPsat = GetPsat ^ 4
    End Function
    ''' <summary>
    ''' Saturation temperature in K from pressure in MPa; this is the inverse of GetPsat. For
    ''' example, 0.1 MPa gives about 372.76 K.
    ''' </summary>
    Private Function GetTsat(ByRef PSat As Double) As Double
        Dim b As Double, B_Renamed As Double, C_Renamed As Double, D_Renamed As Double, E_Renamed As Double

        b = PSat ^ 0.25

        C_Renamed = b ^ 2 + -17.073846940092 * b + 14.91510861353
        D_Renamed = 1167.0521452767 * b ^ 2 + 12020.82470247 * b + -4823.2657361591
        B_Renamed = (-724213.16703206) * b ^ 2 + (-3.2325550322333E+06) * b + 405113.40542057

        GetTsat = System.Math.Sqrt(D_Renamed ^ 2 - 4 * C_Renamed * B_Renamed)
        E_Renamed = 2 * B_Renamed / (-D_Renamed - GetTsat)

        'solve for the final Tsat value
        GetTsat = (650.17534844798 + E_Renamed) ^ 2 - 4 * (-0.23855557567849 + 650.17534844798 * E_Renamed)
        If GetTsat > 0 Then
            GetTsat = 650.17534844798 + E_Renamed - System.Math.Sqrt(GetTsat)
        Else
            GetTsat = 650.17534844798 + E_Renamed
        End If
        ' Halving completes the (-b - sqrt) / 2 root of the final quadratic in temperature.
        GetTsat = GetTsat / 2
    End Function

    ''' <summary>
    ''' Converts a user value to internal units: MPa, K, kJ/kg, kg/m3, kJ/kg-K or a decimal
    ''' fraction. Enthalpy, density and entropy pass through English units on the way. Types not
    ''' listed are returned without conversion.
    ''' </summary>
    Private Function SetASME97InProp(ByRef IFlag As Integer, ByRef InValue As Double, ByRef InUnits As String) As Double
        ' In EXE mode a failing conversion is skipped, and the function returns 0.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        Select Case IFlag
            Case PressureProp     'pressure is first
                SetASME97InProp = ConvertPressure(InValue, InUnits, "MPa", -1)
            Case TemperatureProp    'temperature is first
                SetASME97InProp = ConvertTemperature(InValue, InUnits, "deg. K")
            Case EnthalpyProp    'enthalpy is first
                SetASME97InProp = InValue * Convert_To_Btu_p_lbm(InUnits) * Convert_From_Btu_p_lbm("kJ/kg")
            Case DensityProp    'density is first
                SetASME97InProp = InValue * Convert_To_lbm_ft3(InUnits) * Convert_From_lbm_ft3("kg/m3")
            Case EntropyProp    'entropy is first
                SetASME97InProp = InValue * Convert_To_Btu_p_lbm_R(InUnits) * Convert_From_Btu_p_lbm_R("kJ/kg-K")
            Case FractionProp
                SetASME97InProp = InValue * Convert_To_Decimal(InUnits)

            Case Else
                SetASME97InProp = InValue   'otherwise return the value
        End Select
    End Function

    ''' <summary>
    ''' Works out the properties in UnknownPropType from two known properties given in any order.
    ''' ErrorCode is 1 when no region is found, 2 for an unsupported property pair, 3 for saturation
    ''' input out of limits, and 5 when a special property cannot be calculated.
    ''' </summary>
    Friend Sub CalcASME97Props(ByVal Property1Type As Integer, ByVal Property1Value As Double, ByVal Property1Units As String, ByVal Property2Type As Integer, ByVal Property2Value As Double, ByVal Property2Units As String, ByRef NumUnknownProps As Integer, ByRef UnknownPropType() As Integer, ByRef UnknownPropValue() As Double, ByRef RestrictPhase As Fluid_Mod.allowphaseEnum, ByRef ErrorCode As Integer)
        'calculate the fluid properties for steam for ASME 1997 formulation
        Dim stateSaturation As Integer, IsSat As Boolean
        Dim PSatValue As Double, TSatValue As Double, DensityValue As Double
        Dim Property1Converted As Double, Property2Converted As Double
        Dim Tasme As Double, Pasme As Double, Dasme As Double
        Dim VaporFrac As Double
        Dim CurrentRegion As Integer
        Dim PropCounter As Integer, PropIFlag As Integer
        Dim CalcProp1FromHighP As Boolean, CalcProp2FromHighP As Boolean
        Dim CalcProp1FromHighT As Boolean, CalcProp2FromHighT As Boolean
        Dim prop1Guess As Double, prop2Guess As Double, PropResult As Single
        Dim SpecialOutputFlag As Boolean, UseVaporStateOnly As Boolean
        Dim P3Tasme As Double, T3Tasme As Double, D3Tasme As Double
        Dim Lsat As Double, Vsat As Double, Ddeflat As Double
        Dim HPTasme As Double, HSTasme As Double, DPTasme As Double, DSTasme As Double, VaporFacHighT As Double
        Dim PHighT As Double, THighT As Double, DensityValueHighT As Double
        Dim PropObject As Object
        Dim errormessage As String

        If EXE_Mode Then On Error Resume Next
        CurrentInterpValRegion = 0
        ErrorFlag = False
        ErrorNumber = 0
        ErrorCode = 0
        UseVaporStateOnly = False
        ' Sorting the pair so the lower type code comes first means each branch below handles only
        ' one ordering, such as pressure before temperature. The parameters are ByVal, so the
        ' caller's arguments are not swapped.
        If Property1Type > Property2Type Then
            SwapIntegers(Property1Type, Property2Type)
            SwapDouble(Property1Value, Property2Value)
            SwapStrings(Property1Units, Property2Units)
        End If
        ' A negative or NaN first pressure is replaced by 0.1 in the caller's units, before
        ' conversion.
        If Property1Type = PressureProp Then
            If Property1Value < 0 Or Double.IsNaN(Property1Value) Then
                Property1Value = 0.1
            End If
        End If

        ' QualityProp selects saturated liquid with state 0 and fraction 0. VaporQualityProp
        ' selects saturated vapor with state 1 and fraction 1. FractionProp selects a mixture with
        ' the given vapor fraction. The first match in this order wins.
        If Property1Type = QualityProp Or Property2Type = QualityProp Then
            SpecialOutputFlag = True
            stateSaturation = 0
            VaporFrac = 0
        ElseIf Property1Type = VaporQualityProp Or Property2Type = VaporQualityProp Then
            SpecialOutputFlag = True
            stateSaturation = 1
            VaporFrac = 1
        ElseIf Property1Type = FractionProp Then
            SpecialOutputFlag = True
            stateSaturation = 2
            VaporFrac = SetASME97InProp(Property1Type, Property1Value, Property1Units)
        ElseIf Property2Type = FractionProp Then
            SpecialOutputFlag = True
            stateSaturation = 2
            VaporFrac = SetASME97InProp(Property2Type, Property2Value, Property2Units)
        Else
            SpecialOutputFlag = False
            stateSaturation = 2
            VaporFrac = GetSpecialOutputFlags(3, False)
        End If

        ' This saturation path takes Property1 as the physical input. It therefore depends on the
        ' quality selectors sorting after the property they accompany.
        If SpecialOutputFlag Then
            Property1Converted = SetASME97InProp(Property1Type, Property1Value, Property1Units)
            prop1Guess = SetStmCalcGuessProp(Property1Type, Property1Value, Property1Units)

            CurrentRegion = RegionFour
            'will solve for both saturated vapor and liquid properties at this temperature or
            'pressure, dependent upon the vaporfraction input

            'first check to see that pressure between Ptriple and Pc
            If CheckSaturatedPropertyLimits(Property1Type, Property1Converted, stateSaturation) Then
                'out of range, do not do any calculations
                ErrorCode = 3
                Exit Sub
            End If

            If Property1Type = TemperatureProp Then
                Tasme = Property1Converted
                Pasme = GetPsat(Tasme)
                ' At or above T1max the saturation line borders region 3, where density must be
                ' found by iteration. For a mixture, liquid and vapor densities are solved
                ' separately and blended linearly in specific volume. For example, liquid 600, vapor 100
                ' and fraction 0.25 give 1 / (1/600 + 0.25 * (1/100 - 1/600)) = 266.7 kg/m3.
                If Tasme >= T1max Then
                    'in P2-3 where saturation properties extend into region one above P3
                    'to find the 100% 2-phase property, need to calculate the value in both
                    'regions one and three, then add the difference between the two x the vapor frac
                    If stateSaturation = 2 Then
                        DensityValue = InitialDensityGuessPT_Region3(Pasme, Tasme, True, LiquidState)
                        IterateToGetDasme(TemperatureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, DensityValue)
                        DensityValueHighT = InitialDensityGuessPT_Region3(Pasme, Tasme, True, VaporState)
                        IterateToGetDasme(TemperatureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, DensityValueHighT)
                        Dasme = 1 / (1 / DensityValue + VaporFrac * (1 / DensityValueHighT - 1 / DensityValue))
                    Else  'only one region Calculation to perform
                        Dasme = InitialDensityGuessPT_Region3(Pasme, Tasme, True, stateSaturation)
                        IterateToGetDasme(TemperatureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                    End If
                Else
                    Dasme = GetASME97PropertyResults(DensityProp, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme, VaporFrac)
                End If
            ElseIf Property1Type = PressureProp Then
                Pasme = Property1Converted
                Tasme = GetTsat(Pasme)
                If Tasme >= T1max Then
                    'in P2-3 where saturation properties extend into region one above P3
                    'to find the 100% 2-phase property, need to calculate the value in both
                    'regions one and three, then add the difference between the two x the vapor frac
                    If stateSaturation = 2 Then
                        DensityValue = InitialDensityGuessPT_Region3(Pasme, Tasme, True, LiquidState)
                        IterateToGetDasme(PressureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, DensityValue)
                        DensityValueHighT = InitialDensityGuessPT_Region3(Pasme, Tasme, True, VaporState)
                        IterateToGetDasme(PressureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, DensityValueHighT)
                        Dasme = 1 / (1 / DensityValue + VaporFrac * (1 / DensityValueHighT - 1 / DensityValue))
                    Else  'only one region Calculation to perform
                        Dasme = InitialDensityGuessPT_Region3(Pasme, Tasme, True, stateSaturation)
                        IterateToGetDasme(PressureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                    End If
                Else
                    Dasme = GetASME97PropertyResults(DensityProp, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme, VaporFrac)
                End If
            Else 'normally this calculation is based on input pressure or temperature
                'but can iterate on the Property1Type parameter if QualityProp input
                Tasme = 460.123     'Preset guess (just some reasonable temperature)
                Pasme = GetPsat(Tasme)
                IterateToGetPsatTsat(Property1Type, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme, VaporFrac)
            End If

            ' Interpolation coefficients are loaded only if the saturation solution did not set
            ' ErrorFlag.
            If ErrorFlag = False Then
                SetRegionInterpValues(CurrentRegion, 0)
            End If
        Else
            ' convert to MPa and K
            Property1Converted = SetASME97InProp(Property1Type, Property1Value, Property1Units)
            Property2Converted = SetASME97InProp(Property2Type, Property2Value, Property2Units)

            ' set initial guesses
            prop1Guess = SetStmCalcGuessProp(Property1Type, Property1Value, Property1Units)
            Prop2Guess = SetStmCalcGuessProp(Property2Type, Property2Value, Property2Units)

            'check to see if need to calculate high pressure solution as well
            If Property1Type = PressureProp Then
                CalcProp1FromHighP = True
            Else
                CalcProp1FromHighP = False
            End If

            If Property1Type = TemperatureProp Then
                CalcProp1FromHighT = True
            ElseIf Property2Type = TemperatureProp Then
                CalcProp1FromHighT = True
            Else
                CalcProp1FromHighT = False
            End If

            ErrorFlag = False
            Select Case Property1Type
                Case PressureProp    'pressure is first
                    ' Only pressure, temperature or enthalpy can select the region. Any other
                    ' first property leaves CurrentRegion at 0, and the call ends with ErrorCode
                    ' 1.
                    CurrentRegion = GetRegion97_Pressure(Property1Converted, Property2Type, Property2Converted)    'determine region
                Case TemperatureProp    'temperature is first
                    CurrentRegion = GetRegion97_Temperature(Property1Converted, Property2Type, Property2Converted)    'determine region
                    WriteLog()
                Case EnthalpyProp    'enthalpy is first
                    CurrentRegion = GetRegion97_HandS(Property1Converted, Property2Converted)    'determine region
                    WriteLog()
            End Select

            'need to make sure the region is determined for the Two-Phase calculations,
            If UseVaporStateOnly = False Then
                'Only used in Steam Table calculations
                If CurrentRegion = 0 Or ErrorFlag Then
                    'out of range...do not do any calculations
                    ErrorCode = 1
                    Exit Sub
                ElseIf CurrentRegion <> RegionTwo And CurrentRegion <> RegionFive _
                And CalcProp1FromHighP = True _
                And RestrictPhase = Fluid_Mod.allowphaseEnum.allowphaseVaporOnly Then
                    'Check to see if in Nuclear Region near Tsat and high pressure and in Vapor Phase only
                    VaporFacHighT = 1
                    stateSaturation = 1
                    VaporFrac = 1
                    CurrentRegion = 2
                    UseVaporStateOnly = True
                    'find Tsat at vapor frac = 1
                    Tasme = GetTsat(Property1Converted)

                End If
            End If

            ' This loads the coefficient set for the chosen region, including region 2 when it has
            ' been forced above.
            SetRegionInterpValues(CurrentRegion, 0)
        End If
        Select Case CurrentRegion
            Case RegionOne, RegionTwo, RegionFive
                Select Case Property1Type
                    Case PressureProp
                        Pasme = Property1Converted    'pressure is first
                        If CurrentRegion = RegionOne Then
                            'Region 1
                            Tasme = 450
                        ElseIf CurrentRegion = RegionTwo Then
                            'Region 2
                            If Pasme < P3Min Then
                                Tasme = GetTsat(Pasme)
                            Else
                                'region 2-3 boundary
                                Tasme = GetT23Boundary(Pasme)
                            End If
                        Else
                            'Region 5
                            Tasme = 1600
                        End If
                        Select Case Property2Type
                            Case TemperatureProp    'temperature is first
                                If UseVaporStateOnly = False Then Tasme = Property2Converted
                                'unless we asked for special vapor state only calc,
                                'tasme should already be solved for
                            Case EnthalpyProp    'enthalpy is first
                                ' Regions 1 and 2 solve temperature directly from backward
                                ' equations. Region 5 has none, so it iterates.
                                If CurrentRegion = RegionOne Or CurrentRegion = RegionTwo Then
                                    Tasme = GetTasmeFromBackwardEquations(Pasme, EnthalpyProp, _
                                        Property2Converted, CurrentRegion)
                                Else
                                    'Region 5'
                                    'iteration.......
                                    IterateToGetTamse(EnthalpyProp, Property2Converted, _
                                    stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                                End If
                            Case DensityProp    'density is first
                                IterateToGetTamse(DensityProp, Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case VolumeProp    'specific volume is first
                                IterateToGetTamse(VolumeProp, Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case EntropyProp    'entropy is first
                                If CurrentRegion = RegionOne Or CurrentRegion = RegionTwo Then
                                    Tasme = GetTasmeFromBackwardEquations(Pasme, EntropyProp, Property2Converted, CurrentRegion)
                                Else
                                    'Region 5'
                                    'iteration...............
                                    IterateToGetTamse(EntropyProp, Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                                End If
                            Case Else
                                ErrorFlag = True
                                ErrorNumber = 9300    '4.1.3 Inconsistent inputs ­ Invalid property codes 
                                ErrorCode = 2
                                Exit Sub
                        End Select
                    Case TemperatureProp    'temperature is first
                        Tasme = Property1Converted
                        ' These are the starting pressures for the search. Region 5 starts at
                        ' 50000 / 10000 = 5 MPa.
                        If CurrentRegion = RegionOne Then
                            'Region 1
                            Pasme = P5max
                        ElseIf CurrentRegion = RegionTwo Then
                            'Region 2
                            Pasme = 0.01
                        Else
                            'Region 5
                            Pasme = 50000 / 10000
                        End If
                        Select Case Property2Type
                            Case DensityProp    'density is first
                                IterateToGetPasme(DensityProp, Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case VolumeProp    'volume is first
                                IterateToGetPasme(VolumeProp, Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case EnthalpyProp    'enthalpy is first
                                IterateToGetPasme(EnthalpyProp, Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case EntropyProp
                                IterateToGetPasme(EntropyProp, Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case Else
                                ErrorFlag = True
                                ErrorNumber = 9300    '4.1.3 Inconsistent inputs ­ Invalid property codes 
                                ErrorCode = 2
                                Exit Sub
                        End Select
                End Select
            ' Region 3 is written in density and temperature. A pressure and temperature input
            ' therefore iterates on density, while pressure with enthalpy or entropy uses backward
            ' equations for both temperature and density.
            Case RegionThree    'Region three
                Select Case Property1Type
                    Case PressureProp    'pressure is first
                        Pasme = Property1Converted
                        Select Case Property2Type
                            Case TemperatureProp    'temperature is first
                                Tasme = Property2Converted
                                Dasme = InitialDensityGuessPT_Region3(Pasme, Tasme, False, LiquidState)
                                IterateToGetDasme(PressureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case EnthalpyProp    'enthalpy is first
                                Tasme = GetTasmeFromBackwardEquations(Pasme, EnthalpyProp, Property2Converted, CurrentRegion)
                                Dasme = GetDasmeFromBackwardEquations(Pasme, EnthalpyProp, Property2Converted, CurrentRegion)
                            Case EntropyProp    'entropy is first
                                Tasme = GetTasmeFromBackwardEquations(Pasme, EntropyProp, Property2Converted, CurrentRegion)
                                Dasme = GetDasmeFromBackwardEquations(Pasme, EntropyProp, Property2Converted, CurrentRegion)
                            Case DensityProp    'density is first
                                Dasme = Property2Converted
                                Tasme = 740
                                IterateToGetTamse(PressureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case VolumeProp
                                ' Specific volume is inverted to density. For example, 0.005 m3/kg
                                ' gives 200 kg/m3.
                                Dasme = 1 / Property2Converted
                                Tasme = 740
                                IterateToGetTamse(PressureProp, Property1Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case Else
                                ErrorFlag = True
                                ErrorNumber = 9300    '4.1.3 Inconsistent inputs ­ Invalid property codes 
                                ErrorCode = 2
                                Exit Sub
                        End Select
                    Case TemperatureProp    'temperature is first
                        Tasme = Property1Converted
                        Select Case Property2Type
                            Case DensityProp    'density is first
                                Dasme = Property2Converted
                                IterateToGetPasme(DensityProp, Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case VolumeProp    'volume is first
                                Dasme = 1 / Property2Converted
                                IterateToGetPasme(DensityProp, 1 / Property2Converted, stateSaturation, CurrentRegion, Pasme, Tasme, Dasme)
                            Case EnthalpyProp    'h is first
                                'this is first one that uses a fancy iteration procedure
                                IterateToGetPamseDasmeRegion3(EnthalpyProp, Property2Converted, Pasme, Tasme, Dasme)
                            Case EntropyProp    's is first
                                IterateToGetPamseDasmeRegion3(EntropyProp, Property2Converted, Pasme, Tasme, Dasme)
                            Case Else
                                ErrorFlag = True
                                ErrorNumber = 9300    '4.1.3 Inconsistent inputs ­ Invalid property codes 
                                ErrorCode = 2
                                Exit Sub
                        End Select
                End Select
            ' Without a quality selector, the vapor fraction comes from the lever rule, x = (value
            ' - liquid) / (vapor - liquid). For example, hf = 700, hg = 2700 and h = 1200 give x =
            ' 0.25.
            Case RegionFour
                If SpecialOutputFlag Then
                    'already calculating the special quality output case
                Else
                    Select Case Property1Type
                        Case PressureProp 'saturation properties
                            Pasme = Property1Converted
                            Tasme = GetTsat(Pasme)
                            Select Case Property2Type
                                ' In saturation, pressure and temperature do not fix quality, so
                                ' the state is taken as saturated vapor.
                                Case TemperatureProp    'assume quality if in saturation
                                    VaporFrac = 1
                                Case EnthalpyProp 'h is given
                                    'interpolate to find quality
                                    PropIFlag = 3    'set to h prop
                                    PropCounter = 0    'want liquid
                                    Lsat = GetASME97PropertyResults(PropIFlag, PropCounter, _
                                        CurrentRegion, Pasme, Tasme, Dasme, VaporFrac)
                                    PropCounter = 3    'want vapor
                                    PropIFlag = PressureProp    'ignore
                                    Vsat = GetASME97PropertyResults(PropCounter, PropIFlag, CurrentRegion, Pasme, Tasme, Dasme, VaporFrac)
                                    VaporFrac = (Property2Converted - Lsat) / (Vsat - Lsat)
                                Case Else
                                    'no other options possible
                                    ErrorCode = 2
                                    Exit Sub
                            End Select
                        Case TemperatureProp    'temperature is first
                            Tasme = Property1Converted
                            Pasme = GetPsat(Tasme)
                            Select Case Property2Type
                                Case DensityProp
                                    Pasme = GetPsat(Tasme)
                                    'interpolate to find quality
                                    PropIFlag = 5    'set to v prop
                                    PropCounter = 0    'want liquid
                                    Lsat = GetASME97PropertyResults(PropIFlag, PropCounter, CurrentRegion, Pasme, Tasme, Dasme, VaporFrac)
                                    PropCounter = 5    'want vapor
                                    PropIFlag = PressureProp    'ignore
                                    Vsat = GetASME97PropertyResults(PropCounter, PropIFlag, CurrentRegion, Pasme, Tasme, Dasme, VaporFrac)
                                    ' The lever rule here works in specific volume, so the input
                                    ' density is inverted first.
                                    VaporFrac = (1 / Property2Converted - Lsat) / (Vsat - Lsat)
                                Case Else
                                    'no other options possible
                                    ErrorCode = 2
                                    Exit Sub
                            End Select
                    End Select
                End If
                'will save properties for now, calculate actual region later
            Case Else
                ' Any other region shows a modal message and returns ErrorCode 1 without writing
                ' any outputs.
                errormessage = "Region = " & ToSTR(CurrentRegion)
                ShowMessage(errormessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                ErrorCode = 1
                Exit Sub
        End Select

        ' Results are indexed from 1 to NumUnknownProps. PropResult is a Single, so every output
        ' is cut to about seven significant digits. Values at or below the special-flag threshold
        ' are copied without unit conversion so callers can still recognise them.
        For PropCounter = 1 To NumUnknownProps
            PropResult = GetASME97PropertyResults(UnknownPropType(PropCounter), stateSaturation, CurrentRegion, Pasme, Tasme, Dasme, VaporFrac)
            ' Only values above the flag threshold are treated as real results and converted to
            ' the user's units.
            If PropResult > GetSpecialOutputFlags(0, True) Then 'special output flag is negatives, so any postive will be a good number
                UnknownPropValue(PropCounter) = GetASME97ResultsInUserUnits(PropResult, UnknownPropType(PropCounter))
            Else
                UnknownPropValue(PropCounter) = PropResult
                If PropResult > GetSpecialOutputFlags(6, True) Then ErrorCode = 5 'Can't calculate this special property
            End If
        Next

    End Sub

    ''' <summary>
    ''' At a fixed temperature this searches region 3 for the pressure whose enthalpy or entropy
    ''' matches PropValue, and returns that pressure with the density found there. It keeps a
    ''' bracket of two pressures, with PSideProp1 at PSecond and Prop2Pside2 at Pfirst, and narrows
    ''' it until the relative error is below DiffMax or TStar5 tries have been made.
    ''' </summary>
    Private Sub IterateToGetPamseDasmeRegion3(ByRef PropType As Integer, ByRef PropValue As Double, ByRef Pressure As Double, ByRef Temperature As Double, ByRef Density As Double)
        Dim Tries As Integer, LastDensity As Double, NewPressure As Double, NewDensity As Double
        Dim OldPressure As Double, NewProp As Double, OldDensity As Double, LastProp As Double
        Dim OldFrac As Double, OldProp As Double, DiffMax As Double, TestVal As Integer
        Dim P23TestPressure As Double, P23BoundaryPressure As Double, DifferenceToSearch As Double
        Dim Pfirst As Double, PSecond As Double, DefiniteDiffSign As Double
        Dim PSideProp1 As Double, PSideProp2 As Double, Prop2Pside1 As Double, Prop2Pside2 As Double
        Dim Prop2Satfirst As Double, Prop2Satsecond As Double

        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        'iterate on pressure until obtain the correct Enthalpy (or Entropy) value

        If Temperature < 647.096 Then
            DiffMax = 0.0001
        Else
            DiffMax = 0.000001
        End If
        TestVal = 3
        Pfirst = 100   'MPa bounded by 647.096 K

        ' Above the critical temperature the bracket runs from the region 2-3 boundary pressure up
        ' to 100 MPa. Below it, the bracket lies either between 100 MPa and saturated liquid, or
        ' between saturation and the 2-3 boundary, depending on which side of the saturated-liquid
        ' value the target falls.
        If Temperature > 647.096 Then
            PSecond = GetP23Boundary(Temperature)
            PSideProp1 = GetASME97PropertyResults(PropType, LiquidState, RegionOne, PSecond, Temperature, 0, 0)
            Prop2Pside2 = GetASME97PropertyResults(PropType, LiquidState, RegionTwo, Pfirst, Temperature, 0, 0)
        Else
            'find 0 and 100% quality properties at saturation temperatrue
            PSecond = GetPsat(Temperature)
            Call IterateToGetPsatTsat(TemperatureProp, Temperature, LiquidState, RegionFour, PSecond, Temperature, Prop2Satfirst, 0)
            Call IterateToGetPsatTsat(TemperatureProp, Temperature, VaporState, RegionFour, PSecond, Temperature, Prop2Satsecond, 0)
            PSideProp2 = GetASME97PropertyResults(PropType, LiquidState, RegionFour, PSecond, Temperature, Prop2Satfirst, 0)
            Prop2Pside1 = GetASME97PropertyResults(PropType, VaporState, RegionFour, PSecond, Temperature, Prop2Satsecond, 0)
            If PropValue < PSideProp2 Then
                'value lower than saturation value
                PSideProp1 = PSideProp2
                Prop2Pside2 = GetASME97PropertyResults(PropType, LiquidState, RegionTwo, Pfirst, Temperature, 0, 0)
            Else
                Pfirst = PSecond
                PSecond = GetP23Boundary(Temperature)
                PSideProp1 = GetASME97PropertyResults(PropType, LiquidState, RegionOne, PSecond, Temperature, 0, 0)
                Prop2Pside2 = Prop2Pside1
            End If
        End If

        ' The property can rise or fall with pressure. DefiniteDiffSign records which way, so the
        ' comparison at the end of each pass replaces the correct end of the bracket.
        If Prop2Pside2 < PSideProp1 Then
            DefiniteDiffSign = -1
        Else
            DefiniteDiffSign = 1
        End If

        Tries = 0

        Do
            Tries = Tries + 1
            If Tries < 6 Then
                'try linear interpolation
                NewPressure = PSecond + (Pfirst - PSecond) / (Prop2Pside2 - PSideProp1) * (PropValue - PSideProp1)
            Else
                ' After five tries it switches to bisection, which halves the bracket every pass
                ' even when one end stays fixed.
                NewPressure = (PSecond + Pfirst) * 0.5
            End If
            OldDensity = InitialDensityGuessPT_Region3(NewPressure, Temperature, False, LiquidState)
            IterateToGetDasme(TemperatureProp, Temperature, 2, TestVal, NewPressure, Temperature, OldDensity)
            ' ErrorNumber is module-level, so any nonzero value stops the search. When that
            ' happens Pressure and Density keep the values they came in with.
            If ErrorNumber > 0 Then Exit Sub    'density didn't converge, exit iteration
            LastProp = GetASME97PropertyResults(PropType, 2, TestVal, NewPressure, Temperature, _
                OldDensity, 0)

            ' A target of exactly zero uses the absolute difference so the relative test does not
            ' divide by zero.
            If PropValue = 0.0 Then
                OldFrac = PropValue - LastProp
            Else
                OldFrac = (PropValue - LastProp) / PropValue
            End If

            If DefiniteDiffSign * LastProp > DefiniteDiffSign * PropValue Then
                Pfirst = NewPressure
                NewDensity = OldDensity
                Prop2Pside2 = LastProp
            Else
                PSecond = NewPressure
                LastDensity = OldDensity
                PSideProp1 = LastProp
            End If

        Loop While (Abs(OldFrac) >= DiffMax) And (Tries <= TStar5)

        ' When the loop ends because it ran out of tries, Pressure and Density are left unchanged
        ' and only the error fields report the failure.
        If Tries > TStar5 Then 'tried too many times, quit
            ErrorFlag = True
            ErrorNumber = 9550    'cannot calculate p,s,u in region 3 with given inputs
        Else
            Pressure = NewPressure
            Density = OldDensity
        End If
    End Sub

    ''' <summary>
    ''' Returns True and sets ErrorNumber when a saturation input is outside its limits. The liquid
    ''' and vapor ranges meet at the critical value. For enthalpy, entropy and volume, a state other
    ''' than liquid or vapor is not checked.
    ''' </summary>
    Private Function CheckSaturatedPropertyLimits(ByRef PropertyType As Integer, ByRef PropertyValueIn As Double, ByRef stateSaturation As Integer) As Object
        'check the liquid and vapor values of the specific volume, entropy, entropy
        '     V1=   0.0009401  (m3/kg at T TripleOne)
        '     V1=   0.0010002  (m3/kg at TMin)
        '     V2= 0.003105590062111801 (m3/kg at Tc)    'critical density
        '     V3=  12.263659 m3/kg at .000622MPa on 2-3 boundary

        If EXE_Mode Then On Error Resume Next
        Dim PropertyValue As Double

        CheckSaturatedPropertyLimits = False

        'copy since this value is used at least twice and we don't want to change originals
        PropertyValue = PropertyValueIn

        Select Case PropertyType
            Case PressureProp
                If PropertyValue < PMIN Or PropertyValue > PC Then
                    CheckSaturatedPropertyLimits = True
                    ErrorNumber = 9200    '4.1.4a Inputs out of limits ­ pressure out of limits 
                End If
            Case TemperatureProp
                If PropertyValue < TMIN Or PropertyValue > 647.096 Then
                    CheckSaturatedPropertyLimits = True
                    ErrorNumber = 9210    '4.1.4b Inputs out of limits ­ temperature out of limits 
                End If
            Case EnthalpyProp
                Select Case stateSaturation
                    Case LiquidState
                        If PropertyValue < HfMin Or PropertyValue > HC Then
                            CheckSaturatedPropertyLimits = True
                            ErrorNumber = 9220    '4.1.4c 4.1.4d Inputs out of limits ­ enthalpy out of limits 
                        End If
                    Case VaporState
                        If PropertyValue < HC Or PropertyValue > HvMax Then
                            CheckSaturatedPropertyLimits = True
                            ErrorNumber = 9220    '4.1.4c 4.1.4d Inputs out of limits ­ enthalpy out of limits 
                        End If
                End Select
            Case DensityProp, VolumeProp
                If PropertyType = DensityProp Then
                    'swap values and treat as specific volume from this point forward
                    PropertyValue = 1 / PropertyValue
                End If
                Select Case stateSaturation
                    Case LiquidState
                        If PropertyValue < VfMin Or PropertyValue > VC Then
                            CheckSaturatedPropertyLimits = True
                            If PropertyType = VolumeProp Then
                                ErrorNumber = 9230    '4.1.4e 5. Inputs out of limits ­ volume out of limits 
                            Else
                                ErrorNumber = 9240    '4.1.4f Inputs out of limits ­ density out of limits 
                            End If
                        End If
                    Case VaporState
                        If PropertyValue < VC Or PropertyValue > VvMax Then
                            CheckSaturatedPropertyLimits = True
                            If PropertyType = VolumeProp Then
                                ErrorNumber = 9230    '4.1.4e Inputs out of limits ­ volume out of limits 
                            Else
                                ErrorNumber = 9240    '4.1.4f Inputs out of limits ­ density out of limits 
                            End If
                        End If
                End Select
            Case EntropyProp
                Select Case stateSaturation
                    Case LiquidState
                        If PropertyValue < Sfmin Or PropertyValue > SC Then
                            CheckSaturatedPropertyLimits = True
                            ErrorNumber = 9250    '4.1.4g Inputs out of limits ­ entropy out of limits 
                        End If
                    Case VaporState
                        If PropertyValue < SC Or PropertyValue > SvMax Then
                            CheckSaturatedPropertyLimits = True
                            ErrorNumber = 9250    '4.1.4g Inputs out of limits ­ entropy out of limits 
                        End If
                End Select
        End Select

    End Function

End Module
