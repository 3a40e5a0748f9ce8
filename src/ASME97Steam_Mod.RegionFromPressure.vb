' Finds which steam region code (1 to 5, or 0 on error) a state falls in, given its pressure and
' one other property, and holds the numeric helpers that search needs: a saturation solver,
' Newton-style temperature and density solvers, thermal conductivity and viscosity correlations, a
' unit converter and a boundary-temperature formula. GetRegion97_Pressure checks the pressure,
' then compares the property with values GetASME97PropertyResults gives at fixed temperatures and
' at saturation. For saturated states it calls IterateToGetPsatTsat, which calls IterateToGetDasme
' at temperatures of T1max and above. Errors are reported through the shared ErrorFlag and
' ErrorNumber rather than exceptions, so callers test ErrorNumber right after each solver call.
' When EXE_Mode is set, On Error Resume Next lets runtime errors fall through to the next
' statement.
Option Strict Off
Option Explicit On

Imports System.Math
Imports CodeBase.Units_Mod
Partial Module ASME97Steam_Mod

    ''' <summary>
    ''' Upper temperature for the region 1/3/2 tests; from here up to T5max, at pressures up to
    ''' P5max, the state is reported as region 5.
    ''' </summary>
    Private Const TMAX As Double = 1073.15
    ''' <summary>
    ''' Above this temperature a non-saturated state in the temperature branch is taken as region 2
    ''' with no boundary-pressure test.
    ''' </summary>
    Private Const T23max As Double = 863.15
    ''' <summary>
    ''' Split temperature for the two-interval saturated search that IterateToGetPsatTsat runs for
    ''' property type 3 with stateSaturation 1.
    ''' </summary>
    Private Const T_HvMax As Double = 508.15
    ''' <summary>
    ''' PropValue threshold above which IterateToGetPsatTsat searches both intervals for property
    ''' type 3, stateSaturation 1.
    ''' </summary>
    Private Const HvatTmin As Double = 2500.9

    ''' <summary>
    ''' Used by the branches for property types 3 to 6 above P3Min to pick the temperature that
    ''' splits region 2 from region 3.
    ''' </summary>
    Private Function GetT23Boundary(ByRef PLocal As Double) As Double
        ' Calculates the temperature 23 boundary temperature based on pressure.

        If EXE_Mode Then On Error Resume Next

        ' Square-root boundary form: with PLocal = 16.529, (16.529 - 13.9188) / 0.0010193 is about
        ' 2560.8, whose root is about 50.6, giving about 623.15. For PLocal below about 13.92 the
        ' root argument is negative and Sqrt returns NaN.
        GetT23Boundary = 572.54459862746 + Sqrt((PLocal - 13.91883977887) / 0.0010192970039326)

    End Function
    ''' <summary>
    ''' Each property branch assumes the property grows with temperature at fixed pressure: it
    ''' computes the property on boundary lines, such as region 5 limits, overall TMIN and TMAX
    ''' limits, saturated liquid and vapor, the T1max line and the region 2/3 line, and sees which
    ''' band the value falls in. Errors set ErrorFlag and ErrorNumber and return 0.
    ''' </summary>
    Private Function GetRegion97_Pressure(ByRef Pressure As Double,
                                    ByRef PropertyType As Integer, ByRef PropertyValueIn As Double) As Integer
        'Use this function to determine the correct ASME region assuming that you know the pressure
        ' Inputs
        ' PropertyType = StateCode for the supplied parameter
        ' PropertyValueIn = the value of the supplied property for which we need to find the region
        '
        ' Return Values
        ' 1 = Subcooled Water
        ' 2 = Superheated Vapor
        ' 3 = Between Saturation and Superheat
        ' 4 = In saturation dome
        ' 5 = Supercritical
        If EXE_Mode Then On Error Resume Next

        Dim PropertyValue As Double
        Dim dET As Double
        Dim TestValue As Double
        Dim ErrVar As Double
        Dim TLine1 As Double
        Dim Pline3 As Double
        Dim Tline2 As Double
        Dim PSat As Double
        Dim PsatTestVar As Double
        Dim T23 As Double
        Dim HLine1 As Double
        Dim HLine2 As Double
        Dim PMax_sat As Double
        Dim TLine4 As Double
        Dim TLine3 As Double
        Dim Tmin_Sat As Double
        Dim Tmax_liq As Double
        Dim Tmin_vap As Double
        Dim VLine1 As Double
        Dim VLine2 As Double
        Dim VLine3 As Double
        Dim VLine4 As Double
        Dim Error_Tol As Double
        Dim ResultIndex As Integer

        ' Working copy, because Case 4 replaces it with its reciprocal and the parameter is ByRef;
        ' changing PropertyValueIn would change the caller's variable.
        PropertyValue = PropertyValueIn

        ' Tolerance for deciding that a pressure lies on the saturation curve in the temperature
        ' branch.
        dET = 0.000001
        ResultIndex = 0
        ' Pressure outside PMIN to 100 is rejected before any property is looked at, whatever the
        ' PropertyType.
        If Pressure < PMIN Or Pressure > 100.0 Then
            ErrorFlag = True
            ErrorNumber = 9100
            GetRegion97_Pressure = 0
            Exit Function
        End If
        ' PropertyType 2 is treated as temperature; 3, 4/5 and 6 are each compared with
        ' GetASME97PropertyResults for the same type code, with 4 turned into its reciprocal and
        ' tested as type 5.
        Select Case PropertyType
            '':The conditions below are evaluated for each of the gauge properties independently.
            '': Temperature
            Case 2
                'Disallow negative Kelvin values
                If PropertyValue * 1.001 < TMIN Or PropertyValue > T5max Then
                    ' The 1.001 factor lets a temperature up to about 0.1% below TMIN through.
                    ErrorFlag = True
                    ErrorNumber = 9110
                    GetRegion97_Pressure = 0
                    Exit Function
                ElseIf (PropertyValue >= TMAX And Pressure > P5max) Then
                    ErrorFlag = True
                    ErrorNumber = 9100
                    GetRegion97_Pressure = 0
                    Exit Function
                ElseIf (Pressure <= P5max And PropertyValue >= TMAX And PropertyValue <= T5max) Then
                    ' Between TMAX and T5max at pressures up to P5max the state is region 5
                    ' without further tests.
                    GetRegion97_Pressure = 5
                    Exit Function
                ElseIf (PropertyValue > TMAX) Then
                    ErrorFlag = True
                    ErrorNumber = 9110
                    GetRegion97_Pressure = 0
                    Exit Function
                ElseIf PropertyValue <= T1max Then
                    'check for subcooled water
                    ResultIndex = 1
                    ' The saturation test only applies below PC and below the temperature constant
                    ' 647.096; otherwise no region 4 result is possible here.
                    If Pressure < PC And PropertyValue < 647.096 Then
                        TestValue = GetPsat(PropertyValue)
                        ' At very low pressures (below dET times P5max) an absolute tolerance of
                        ' 1e-6 would be coarse next to the pressure itself, so a tolerance
                        ' relative to Psat is used instead.
                        If Pressure < dET * P5max Then
                            ErrVar = TestValue * dET
                        Else
                            ErrVar = dET
                        End If
                        If Abs(Pressure - TestValue) <= ErrVar Then
                            ResultIndex = 4
                            GetRegion97_Pressure = ResultIndex
                            Exit Function
                        ElseIf Pressure < TestValue Then
                            ' Pressure below the saturation pressure at this temperature means
                            ' vapor, so the default region 1 becomes 2.
                            ResultIndex = 2
                        End If
                    End If
                Else
                    ' Same saturation test as above but always with the absolute tolerance dET.
                    If Pressure < PC And PropertyValue < 647.096 Then
                        TestValue = GetPsat(PropertyValue)
                        If Abs(Pressure - TestValue) <= dET Then
                            ResultIndex = 4
                            GetRegion97_Pressure = ResultIndex
                            Exit Function
                        End If
                    End If
                    If PropertyValue > T23max Then
                        ResultIndex = 2
                    Else
                        ' GetP23Boundary takes this temperature and its result is compared with
                        ' Pressure, so it is used as the boundary pressure: above it is region 3,
                        ' at or below it is region 2.
                        T23 = GetP23Boundary(PropertyValue) '':check property values against T23 boundary
                        If Pressure > T23 Then
                            ResultIndex = 3
                        Else
                            ResultIndex = 2
                        End If
                    End If
                End If
                '':Specific Volume
            Case 3
                '':For the gauge property of specific volume, have to consider possibility of the pressure limited to Tmax which really maps to a curve in the v-p ASME plane
                '':Consider P >5 first:
                If Pressure <= P5max Then
                    'evaluate only if less or equal to 10000 kPa

                    HLine1 = GetASME97PropertyResults(3, 0, 5, Pressure, TMAX, 1.0, 1.0)
                    ' Property values at TMAX and T5max along region 5 at this pressure bound the
                    ' region 5 band; above the upper one is out of range, between them is region
                    ' 5.
                    HLine2 = GetASME97PropertyResults(3, 0, 5, Pressure, T5max, 1.0, 1.0)
                    If PropertyValue > HLine2 Then
                        'if greater than T5max for specified pressure then error 
                        ErrorFlag = True
                        ErrorNumber = 9120
                        GetRegion97_Pressure = 0
                        Exit Function
                    ElseIf PropertyValue > HLine1 Then
                        'greater than hline1 but less than hline2 means Region 5 
                        GetRegion97_Pressure = 5
                        Exit Function
                    End If
                End If
                '' Then consider P<= 10000 kPa:
                HLine1 = GetASME97PropertyResults(3, 0, 1, Pressure, TMIN, 1.0, 1.0)
                ' Overall range at this pressure: region 1 at TMIN to region 2 at TMAX. A value
                ' outside gives error 9120 at any pressure.
                HLine2 = GetASME97PropertyResults(3, 0, 2, Pressure, TMAX, 1.0, 1.0)
                If PropertyValue < HLine1 Or PropertyValue > HLine2 Then
                    ErrorFlag = True
                    ErrorNumber = 9120
                    GetRegion97_Pressure = 0
                    Exit Function
                End If
                'Covers a range of values bounded by Tmin and TMax 
                If Pressure < PC Then
                    'determine range of homogenous mixture values in saturation region
                    TestValue = GetTsat(Pressure)
                    'get saturated liquid and vapor specific volumes at test pressure
                    IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, TestValue, PSat, 1.0)
                    ' ErrorNumber is module state; a nonzero value returns ResultIndex, which is
                    ' still 0 here, while ErrorFlag keeps whatever the solver set.
                    If ErrorNumber > 0 Then
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                    ' Second call solves for the saturated vapor side (stateSaturation 1); the
                    ' first was the liquid side. Each call overwrites TestValue with the
                    ' temperature it found, ByRef.
                    IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, TestValue, PsatTestVar, 1.0)
                    If ErrorNumber > 0 Then
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                    ' The Dasme values from the two solver calls, PSat and PsatTestVar, are passed
                    ' as the density input for the saturated liquid and vapor lookups.
                    VLine1 = GetASME97PropertyResults(3, 0, 4, Pressure, TestValue, PSat, 1.0) ' This assumes IsASME =true; saturated liquid specific volume at pressure
                    VLine2 = GetASME97PropertyResults(3, 1, 4, Pressure, TestValue, PsatTestVar, 1.0) ' saturated vapor specific volume at pressure
                    ' A value between the saturated liquid and vapor values is inside the dome, so
                    ' region 4.
                    If PropertyValue >= VLine1 And PropertyValue <= VLine2 Then
                        ResultIndex = 4
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                End If
                ' At or below P3Min only regions 1, 2 and 4 are possible, so the saturation values
                ' VLine1 and VLine2 alone decide between liquid and vapor.
                If Pressure <= P3Min Then
                    If PropertyValue < VLine1 Then
                        ResultIndex = 1
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    ElseIf PropertyValue > VLine2 Then
                        ResultIndex = 2
                    End If
                Else
                    ' Above P3Min, a value at or below the region 1 value at T1max is region 1.
                    TLine1 = GetASME97PropertyResults(3, 0, 1, Pressure, T1max, 1.0, 1.0)
                    If PropertyValue <= TLine1 Then
                        ResultIndex = 1
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                    T23 = GetT23Boundary(Pressure)
                    VLine1 = GetASME97PropertyResults(3, 0, 2, Pressure, T23, 1.0, 1.0)
                    ' At or above the region 2 value on the T23 line is region 2; between the
                    ' T1max line and that is region 3.
                    If PropertyValue >= VLine1 Then
                        ResultIndex = 2
                    Else
                        ResultIndex = 3
                    End If
                End If

                '':Density and Inverse Specific Volume
            Case Is = 4, 5
                ' Type 4 is inverted so it can be compared with type 5 results; the code treats
                ' the two as reciprocals, for example 1/Dasme below is compared on the same scale.
                If PropertyType = 4 Then
                    PropertyValue = 1 / PropertyValue
                End If
                ' Same region 5 band test as the type 3 branch, using type 5 values at TMAX and
                ' T5max.
                If Pressure <= P5max Then
                    TLine4 = GetASME97PropertyResults(5, 0, 5, Pressure, TMAX, 1.0, 1.0)
                    TLine3 = GetASME97PropertyResults(5, 0, 5, Pressure, T5max, 1.0, 1.0)
                    If PropertyValue > TLine3 Then
                        ErrorFlag = True

                        ' The error number records which of the two input types was given, even
                        ' though both are compared as type 5.
                        If PropertyType = 5 Then
                            ErrorNumber = 9130
                        Else
                            ErrorNumber = 9140
                        End If
                        GetRegion97_Pressure = 0
                        Exit Function
                    ElseIf PropertyValue > TLine4 Then
                        GetRegion97_Pressure = 5
                        Exit Function
                    End If
                End If
                TLine4 = GetASME97PropertyResults(5, 0, 1, Pressure, TMIN, 1.0, 1.0)
                TLine3 = GetASME97PropertyResults(5, 0, 2, Pressure, TMAX, 1.0, 1.0)
                If PropertyValue < TLine4 Or PropertyValue > TLine3 Then
                    ErrorFlag = True

                    If PropertyType = 5 Then
                        ErrorNumber = 9130
                    Else
                        ErrorNumber = 9140
                    End If


                    GetRegion97_Pressure = 0
                    Exit Function
                End If
                If Pressure < PC Then
                    TestValue = GetTsat(Pressure)
                    ' When Tsat is above T1max, saturated values come from the solver's Dasme
                    ' outputs, inverted; otherwise they are read directly from
                    ' GetASME97PropertyResults at Tsat.
                    If TestValue > T1max Then
                        IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, TestValue, PSat, 1.0)
                        If ErrorNumber > 0 Then
                            GetRegion97_Pressure = ResultIndex
                            Exit Function
                        End If
                        IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, TestValue, PsatTestVar, 1.0)
                        If ErrorNumber > 0 Then
                            GetRegion97_Pressure = ResultIndex
                            Exit Function
                        End If
                        ' The solver returns type 4 values in Dasme, so their reciprocals give the
                        ' type 5 liquid and vapor limits.
                        VLine1 = 1 / PSat
                        VLine2 = 1 / PsatTestVar
                    Else
                        VLine1 = GetASME97PropertyResults(5, 0, 4, Pressure, TestValue, 1.0, 1.0) 'assumes IsASME = true
                        VLine2 = GetASME97PropertyResults(5, 1, 4, Pressure, TestValue, 1.0, 1.0)
                    End If

                    If PropertyValue >= VLine1 And PropertyValue <= VLine2 Then
                        ResultIndex = 4
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                End If
                If Pressure <= P3Min Then
                    If PropertyValue < VLine1 Then
                        ResultIndex = 1
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    ElseIf PropertyValue > VLine2 Then
                        ResultIndex = 2
                    End If
                Else
                    ' Above P3Min: a value at or below the region 1 value at T1max is region 1, at
                    ' or above the region 2 value on the T23 line is region 2, and between them is
                    ' region 3.
                    VLine1 = GetASME97PropertyResults(5, 0, 1, Pressure, T1max, 1.0, 1.0)
                    If PropertyValue <= VLine1 Then
                        ResultIndex = 1
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                    T23 = GetT23Boundary(Pressure)
                    VLine2 = GetASME97PropertyResults(5, 0, 2, Pressure, T23, 1.0, 1.0)
                    If PropertyValue >= VLine2 Then
                        ResultIndex = 2
                    Else
                        ResultIndex = 3
                    End If
                End If
                '':Internal Energy
            Case 6
                ' Region 5 band for type 6; unlike the type 3 branch, a value exactly equal to the
                ' TMAX value counts as region 5 here.
                If Pressure <= P5max Then
                    HLine2 = GetASME97PropertyResults(6, 0, 5, Pressure, TMAX, 1.0, 1.0)
                    HLine1 = GetASME97PropertyResults(6, 0, 5, Pressure, T5max, 1.0, 1.0)
                    If PropertyValue > HLine1 Then
                        ErrorFlag = True
                        ErrorNumber = 9150
                        GetRegion97_Pressure = 0
                        Exit Function
                    ElseIf PropertyValue >= HLine2 Then
                        ' Returns region 5 straight away, before the overall range and saturation
                        ' tests below.
                        GetRegion97_Pressure = 5
                        Exit Function
                    End If
                End If

                ' The range check runs at every pressure; the saturation test runs only below PC.
                ' At higher pressures the value goes straight to the region 1/3/2 tests.
                HLine2 = GetASME97PropertyResults(6, 0, 1, Pressure, TMIN, 1.0, 1.0)
                HLine1 = GetASME97PropertyResults(6, 0, 2, Pressure, TMAX, 1.0, 1.0)
                If PropertyValue < HLine2 Or PropertyValue > HLine1 Then
                    ErrorFlag = True
                    ErrorNumber = 9150
                    GetRegion97_Pressure = 0
                    Exit Function
                End If
                If Pressure < PC Then
                    TestValue = GetTsat(Pressure)
                    ' Liquid and vapor saturated solves as in the type 3 branch; their Dasme
                    ' results feed the type 6 lookups at Tsat.
                    IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, TestValue, PSat, 1.0)
                    If ErrorNumber > 0 Then
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                    IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, TestValue, PsatTestVar, 1.0)
                    If ErrorNumber > 0 Then
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If

                    ' Saturated liquid and vapor type 6 values; a value between them is region 4.
                    HLine1 = GetASME97PropertyResults(6, 0, 4, Pressure, TestValue, PSat, 1.0) 'assumes IsASME=true
                    HLine2 = GetASME97PropertyResults(6, 1, 4, Pressure, TestValue, PsatTestVar, 1.0)


                    If PropertyValue >= HLine1 And PropertyValue <= HLine2 Then
                        ResultIndex = 4
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                End If
                ' At or below P3Min only the saturation values separate region 1 from region 2.
                If Pressure <= P3Min Then
                    If PropertyValue < HLine1 Then
                        ResultIndex = 1
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    ElseIf PropertyValue > HLine2 Then
                        ResultIndex = 2
                    End If
                Else
                    ' Above P3Min, region 1 ends at the T1max line and region 2 begins at the T23
                    ' line; the band between them is region 3.
                    HLine1 = GetASME97PropertyResults(6, 0, 1, Pressure, T1max, 1.0, 1.0)
                    If PropertyValue <= HLine1 Then
                        ResultIndex = 1
                        GetRegion97_Pressure = ResultIndex
                        Exit Function
                    End If
                    T23 = GetT23Boundary(Pressure)
                    HLine2 = GetASME97PropertyResults(6, 0, 2, Pressure, T23, 1.0, 1.0)
                    If PropertyValue >= HLine2 Then
                        ResultIndex = 2
                    Else
                        ResultIndex = 3
                    End If
                End If

        End Select

        ' Any PropertyType other than 2 to 6 falls through to here with ResultIndex 0 and without
        ' setting ErrorFlag.
        GetRegion97_Pressure = ResultIndex

    End Function

    ''' <summary>
    ''' Searches saturation temperature for the point where saturated property UserPropType equals
    ''' PropValue, using regula falsi for five steps and then bisection. It returns the found
    ''' temperature, its saturation pressure and a type 4 value in Tasme, Pasme and Dasme, except
    ''' that the output matching UserPropType (2, 1 or 4) is set to PropValue itself.
    ''' </summary>
    Private Sub IterateToGetPsatTsat(ByRef UserPropType As Integer,
                            ByRef PropValue As Double, ByRef stateSaturation As Integer,
                            ByRef Region As Integer, ByRef Pasme As Double,
                            ByRef Tasme As Double, ByRef Dasme As Double,
                            ByRef Qual As Double)
        'Use this function to find the saturation pressure that matches the supplied property value for a given region
        If EXE_Mode Then On Error Resume Next

        Dim TestValue As Double
        Dim P(2) As Double
        Dim HighP As Double
        Dim LowP As Double
        Dim est As Double
        Dim bCorrected As Boolean
        Dim PropTestValue As Double
        Dim CurValue As Double
        Dim CorrFactor As Double
        Dim count As Integer
        Dim T(2) As Double
        Dim dCs(2) As Double
        Dim IterateNum As Integer
        Dim ErrVariab1 As Double
        Dim ErrVariab1Index As Double
        Dim HighPropVal As Double
        Dim LowPropVal As Double
        Dim PsatFlag2PhaseRegion As Boolean
        Dim StartValue As Integer
        Dim EndValue As Integer
        Dim IterateId As Integer
        Dim LowDa As Double
        Dim StartPress As Double
        Dim LowT As Double
        Dim StartT As Double
        Dim LowTsat As Double
        Dim LowD As Double
        Dim HighT As Double
        Dim HighD As Double

        ' ErrorFlag is cleared here but ErrorNumber is not; callers test ErrorNumber after the
        ' call.
        ErrorFlag = False

        ' StartPress and StartT are starting guesses passed to IterateToGetDasme, chosen by
        ' stateSaturation, for temperatures at or above T1max.
        StartPress = 516.26
        StartT = 152.11
        LowTsat = 152.11

        ' Only type 3 on the vapor side with PropValue above HvatTmin gets two passes, one over
        ' TMIN to T_HvMax and one over T_HvMax to 647.096; every other case uses one interval.
        If UserPropType = 3 And stateSaturation = 1 Then
            If PropValue <= HvatTmin Then
                PsatFlag2PhaseRegion = False
                StartValue = 1
                EndValue = 1
            Else
                PsatFlag2PhaseRegion = True
                StartValue = 1
                EndValue = 2
            End If
        Else
            PsatFlag2PhaseRegion = False
            StartValue = 1
            EndValue = 1
        End If

        ' Each pass builds a bracket, solves it and stores its temperature, pressure and Dasme
        ' value in T, P and dCs at index IterateId.
        For IterateId = StartValue To EndValue
            Select Case UserPropType
                Case 3 ', 4, 5, 6

                    ' First pass of the two-interval case: bracket TMIN to T_HvMax. Clearing the
                    ' flag makes the second pass take the T_HvMax-to-647.096 bracket.
                    If PsatFlag2PhaseRegion And stateSaturation = 1 Then
                        LowTsat = TMIN
                        LowP = GetPsat(LowTsat)
                        LowD = GetASME97PropertyResults(4, stateSaturation, Region, LowP, LowTsat, LowD, 0.0)
                        LowDa = GetASME97PropertyResults(UserPropType, stateSaturation, Region, LowP, LowTsat, LowD, Qual)
                        HighT = T_HvMax
                        HighP = GetPsat(HighT)
                        HighD = GetASME97PropertyResults(4, stateSaturation, Region, HighP, HighT, HighD, 0.0)
                        HighPropVal = GetASME97PropertyResults(UserPropType, stateSaturation, Region, HighP, HighT, HighD, Qual)
                        PsatFlag2PhaseRegion = False
                    Else
                        If stateSaturation = 1 Then
                            'Use 508 K as the new starting pt but you have to gen properties for it
                            LowTsat = T_HvMax
                            LowP = GetPsat(LowTsat)
                            LowD = GetASME97PropertyResults(4, stateSaturation, Region, LowP, LowTsat, LowD, 0.0)
                            LowDa = GetASME97PropertyResults(UserPropType, stateSaturation, Region, LowP, LowTsat, LowD, Qual)
                            HighT = 647.096


                            ' The upper end of the bracket uses PC and a fixed density of 322
                            ' instead of calling GetPsat and a density lookup.
                            HighP = PC
                            HighD = 322.0#
                            HighPropVal = GetASME97PropertyResults(UserPropType, stateSaturation, Region, HighP, HighT, HighD, Qual)
                        Else
                            LowTsat = TMIN
                            LowP = GetPsat(LowTsat)
                            LowD = GetASME97PropertyResults(4, stateSaturation, Region, LowP, LowTsat, LowD, 0.0)
                            LowDa = GetASME97PropertyResults(UserPropType, stateSaturation, Region, LowP, LowTsat, LowD, Qual)
                            HighT = 647.096


                            HighP = PC
                            HighD = 322.0#
                            HighPropVal = GetASME97PropertyResults(UserPropType, stateSaturation, Region, HighP, HighT, HighD, Qual)
                        End If

                    End If

                    '---Just generate the values needed to search

                Case Else
                    ' Default bracket for all other property types: TMIN up to 647.096, with the
                    ' upper end at PC and density 322.
                    LowTsat = TMIN
                    LowP = GetPsat(LowTsat)
                    LowD = GetASME97PropertyResults(4, stateSaturation, Region, LowP, LowTsat, LowD, 0.0)
                    LowDa = GetASME97PropertyResults(UserPropType, stateSaturation, Region, LowP, LowTsat, LowD, Qual)
                    HighT = 647.096


                    HighP = PC
                    HighD = 322.0#
                    HighPropVal = GetASME97PropertyResults(UserPropType, stateSaturation, Region, HighP, HighT, HighD, Qual)
            End Select
            ' CorrFactor flips the comparison below when the property falls as temperature rises
            ' across the bracket, so the same high/low update rule works either way.
            If HighPropVal < LowDa Then
                CorrFactor = -1.0#
            Else
                CorrFactor = 1.0#
            End If
            ' LowP, HighP, LowD and HighD are updated along with the bracket, but the next
            ' estimate uses only the temperatures and the property values.
            count = 0

            Do
                count = count + 1


                ' Linear interpolation for five steps, then midpoint bisection. Example: LowTsat
                ' 300, HighT 600, LowDa 10, HighPropVal 70, PropValue 40 gives 300 + (300/60)*30 =
                ' 450.
                If count < 6 Then
                    TestValue = LowTsat + ((HighT - LowTsat) / (HighPropVal - LowDa)) * (PropValue - LowDa)
                Else
                    TestValue = (LowTsat + HighT) * 0.5
                End If
                ' Each trial temperature is put on the saturation curve, so pressure and
                ' temperature stay paired at saturation.
                est = GetPsat(TestValue)

                ' At or above T1max the density is found by IterateToGetDasme, which adjusts
                ' density in region 3 until the type 1 result matches est; below T1max it is read
                ' directly as a type 4 value.
                If TestValue >= T1max Then
                    If (stateSaturation = 0) Then
                        ErrVariab1 = StartPress

                    Else
                        ErrVariab1 = StartT
                    End If
                    IterateToGetDasme(1, est, stateSaturation, 3, est, TestValue, ErrVariab1)
                    If ErrorNumber > 0 Then

                        Exit Sub
                    End If

                Else

                    ErrVariab1 = GetASME97PropertyResults(4, stateSaturation, Region, est, TestValue, ErrVariab1, 0.0)
                End If

                ' The trial property is evaluated with the density just found and compared with
                ' the target.
                PropTestValue = GetASME97PropertyResults(UserPropType, stateSaturation, Region, est, TestValue, ErrVariab1, 0.0)
                ' Relative error when the target is nonzero; at zero the absolute difference is
                ' used to avoid dividing by zero.
                If PropValue <> 0.0# Then
                    CurValue = (PropValue - PropTestValue) / PropValue
                Else
                    CurValue = PropValue - PropTestValue
                End If

                ' The trial replaces whichever bracket end lies on the same side of the target, so
                ' the root stays between LowTsat and HighT.
                If CorrFactor * PropTestValue > CorrFactor * PropValue Then
                    'If the test value is less than the currently projected solution then change the high pressure
                    HighT = TestValue
                    HighP = est
                    HighD = ErrVariab1
                    HighPropVal = PropTestValue

                Else
                    'If the test value is more than the currently projectged solution then change the low pressure
                    LowTsat = TestValue
                    LowP = est
                    LowD = ErrVariab1

                    LowDa = PropTestValue
                End If
            Loop Until Math.Abs(CurValue) < 0.0001 Or count > TStar5

            ' Failing to reach 1e-4 relative error within TStar5 steps sets error 9530 and leaves
            ' the outputs unchanged.
            If count > TStar5 And Math.Abs(CurValue) >= 0.0001 Then

                ErrorFlag = True
                ErrorNumber = 9530
                Exit Sub
            End If


            T(IterateId) = TestValue
            P(IterateId) = est
            dCs(IterateId) = ErrVariab1
        Next

        ' With two roots, the one whose temperature is nearer the incoming Tasme is kept, so
        ' callers steer the choice through their initial Tasme.
        If EndValue > 1 Then
            'In this case we had two numbers and have to pick one: the one nearer the incoming Tasme
            If Abs(T(2) - Tasme) < Abs(T(1) - Tasme) Then
                IterateNum = 2
            Else
                IterateNum = 1
            End If
        Else
            IterateNum = 1
        End If
        ' The known input is passed back unchanged in the output that matches its type instead of
        ' the solved value.
        If UserPropType <> 2 Then
            Tasme = T(IterateNum)
        Else
            Tasme = PropValue
        End If
        If UserPropType <> 1 Then
            Pasme = P(IterateNum)
        Else
            Pasme = PropValue
        End If

        If UserPropType <> 4 Then
            Dasme = dCs(IterateNum)
        Else
            Dasme = PropValue
        End If

    End Sub


    ''' <summary>
    ''' Sums three parts: a term in normalized temperature alone, a term in normalized density
    ''' alone, and a coupled term that grows near TNorm = 1. The arrays k_Tarray and k_0_tarray
    ''' start at index 0; the others use indices from 1, and index 0 is left at zero.
    ''' </summary>
    Private Function GetThermCond(ByRef TVal As Double, ByRef RhoIn As Double) As Double
        'Equation form:  Normalized thermcond(T,D)=
        'Normalized therm cond(T) +
        'Normalized therm cond(D) +
        'Normalized Thermcond(T,D)
        'Ref: IAPWS Relase on Thermal Conductivity.

        If EXE_Mode Then On Error Resume Next

        Dim TnormCubedPlus55 As Double
        Dim TNorm As Double
        Dim Dnorm As Double
        Dim SumTerm0 As Double
        Dim SumTerm1 As Double
        Dim SumTerm2 As Double
        Dim SumTerm3 As Double
        Dim SumTerm4 As Double
        Dim Index0 As Integer
        Dim k_Tarray(3) As Double
        Dim k_0_tarray(2) As Double
        Dim p_Darray(2) As Double
        Dim q1_Darray(4) As Double
        Dim q2_Darray(6) As Double
        Dim Tcond As Double 'this variable is summed to be the conductivity
        Dim ExpTerm3 As Double
        Dim k_0_t As Double
        Dim Q_1 As Double
        Dim Q_2 As Double
        Dim ExpTerm1 As Double
        Dim ExpTerm2 As Double
        Dim Qc As Double
        Dim Index1 As Integer

        k_Tarray(0) = 0.0102811
        k_Tarray(1) = 0.0299621
        k_Tarray(2) = 0.0156146
        k_Tarray(3) = -0.00422464
        k_0_tarray(0) = -0.397070
        k_0_tarray(1) = 0.400302
        k_0_tarray(2) = 1.060000
        p_Darray(1) = -0.171587
        p_Darray(2) = 2.392190
        q1_Darray(1) = 0.0701309
        q1_Darray(2) = 0.0118520
        q1_Darray(3) = 0.00169937
        q1_Darray(4) = -1.02
        q2_Darray(1) = 0.642857
        q2_Darray(2) = -4.11717
        q2_Darray(3) = -6.17937
        q2_Darray(4) = 0.00308976
        q2_Darray(5) = 0.0822994
        q2_Darray(6) = 10.0932

        'Normalize temperature & density:
        TNorm = TVal / 647.26
        ' Temperature and density are scaled by the constants 647.26 and 317.7 before any term is
        ' formed.
        Dnorm = RhoIn / 317.7

        SumTerm0 = 0
        ' Polynomial in TNorm of degree three, multiplied by Sqrt(TNorm) to form the
        ' temperature-only part.
        For Index0 = 0 To 3
            SumTerm0 = SumTerm0 + k_Tarray(Index0) * TNorm ^ Index0
        Next
        Tcond = Sqrt(TNorm) * SumTerm0
        ' Density-only part: linear in Dnorm plus a Gaussian-type exponential in (Dnorm +
        ' p_Darray(2)).
        SumTerm1 = p_Darray(1) * (Dnorm + p_Darray(2)) ^ 2
        Tcond = Tcond + (k_0_tarray(0) + k_0_tarray(1) * Dnorm +
                        k_0_tarray(2) * Exp(SumTerm1))
        ' The offset q2_Darray(4) keeps this distance from TNorm = 1 positive, so the divisions
        ' below never hit zero exactly at TNorm = 1.
        TnormCubedPlus55 = Abs(TNorm - 1) + q2_Darray(4)
        ExpTerm1 = 2 + (q2_Darray(5) / TnormCubedPlus55 ^ (3.0# / 5.0#))

        ' The factor ExpTerm2 uses a different form on each side of TNorm = 1.
        If TNorm >= 1.0# Then
            ExpTerm2 = 1.0# / TnormCubedPlus55
        Else
            ExpTerm2 = q2_Darray(6) / TnormCubedPlus55 ^ (3.0# / 5.0#)
        End If

        ' First coupled term: falls off with TNorm to the tenth power and is scaled by a density
        ' power and an exponential.
        ExpTerm3 = q2_Darray(1) * (1.0# - Dnorm ^ 2.8)
        SumTerm2 = ((q1_Darray(1) / TNorm ^ 10) + q1_Darray(2)) * Dnorm ^ 1.8 * Exp(ExpTerm3)
        '
        ExpTerm3 = (ExpTerm1 / (1.0# + ExpTerm1)) * (1.0# - Dnorm ^ (1.0# + ExpTerm1))
        ' Second coupled term, with ExpTerm1 used both as the density exponent and inside the
        ' exponential.
        SumTerm3 = q1_Darray(3) * ExpTerm2 * Dnorm ^ ExpTerm1 * Exp(ExpTerm3)
        ' With Dnorm = 0 the division gives negative infinity, so Exp returns 0 and the
        ' q1_Darray(4) term drops out.
        SumTerm4 = q2_Darray(2) * TNorm ^ 1.5 + q2_Darray(3) / Dnorm ^ 5
        SumTerm2 = SumTerm2 + q1_Darray(4) * Exp(SumTerm4)
        Tcond = Tcond + SumTerm2 + SumTerm3


        GetThermCond = Tcond

    End Function

    ''' <summary>
    ''' Viscosity as a dilute-gas factor Tvis0 times a density correction Tvis1, scaled by
    ''' 55.071e-6. Example at TNorm = 1 and Dnorm = 1: Tvis0 = 1/2.355672 = 0.4245, only
    ''' RDCoeffs(0,0) survives, so Tvis1 = Exp(0.5132) = 1.6706, and the result is about 3.906e-5.
    ''' </summary>
    Private Function GetViscosity(ByRef TVal As Double, ByRef RhoIn As Double) As Double
        'Ref: IAPWS Release on Viscosity

        If EXE_Mode Then On Error Resume Next

        Dim TNorm As Double
        Dim Dnorm As Double
        Dim recipTausq0 As Double
        Dim RNumCoeffs(3) As Double 'Arrays denoted by an r preceedeing 
        Dim RDCoeffs(5, 6) As Double
        Dim SumTermVs0 As Double
        Dim SumTermVs1 As Double
        Dim Tvis0 As Double
        Dim Tvis1 As Double
        Dim Term1 As Double
        Dim Index0 As Integer

        Dim Index1 As Integer

        RNumCoeffs(0) = 1.0
        RNumCoeffs(1) = 0.978197
        RNumCoeffs(2) = 0.579829
        RNumCoeffs(3) = -0.2023540

        RDCoeffs(0, 0) = 0.513204700
        RDCoeffs(1, 0) = 0.320565600
        RDCoeffs(4, 0) = -0.778256700
        RDCoeffs(5, 0) = 0.188544700
        RDCoeffs(0, 1) = 0.215177800
        RDCoeffs(1, 1) = 0.731788300
        RDCoeffs(2, 1) = 1.241044000
        RDCoeffs(3, 1) = 1.476783000
        RDCoeffs(0, 2) = -0.281810700
        RDCoeffs(1, 2) = -1.070786000
        RDCoeffs(2, 2) = -1.263184000
        RDCoeffs(0, 3) = 0.177806400
        RDCoeffs(1, 3) = 0.460504000
        RDCoeffs(2, 3) = 0.234037900
        RDCoeffs(3, 3) = -0.492417900
        RDCoeffs(0, 4) = -0.041766100
        RDCoeffs(3, 4) = 0.160043500
        RDCoeffs(1, 5) = -0.015783860
        RDCoeffs(3, 6) = -0.003629481

        'Normalize Density and temperature
        TNorm = TVal / 647.226
        ' Density and temperature scales here (647.226, 317.763) differ slightly from those in
        ' GetThermCond.
        Dnorm = RhoIn / 317.763

        'normalized and modified temperature term to simplify the equation
        recipTausq0 = 1.0 / TNorm - 1.0
        Term1 = Dnorm - 1.0

        'Numerator Terms Tvis0 of the Viscosity equation
        SumTermVs0 = 0

        ' Dilute part: Sqrt(TNorm) divided by a series in 1/TNorm.
        For Index0 = 0 To 3
            SumTermVs0 = SumTermVs0 + (RNumCoeffs(Index0) / TNorm ^ Index0)
        Next

        Tvis0 = Sqrt(TNorm) / SumTermVs0

        SumTermVs1 = 0
        ' Double sum over powers i of (1/TNorm - 1) and j of (Dnorm - 1); the first index of
        ' RDCoeffs is i and the second is j. Term1 is recomputed as the i-th power on each outer
        ' pass.
        For Index0 = 0 To 5
            Term1 = recipTausq0 ^ Index0
            For Index1 = 0 To 6
                ' Zero coefficients are skipped; with VB's ^ a zero base to the power 0 gives 1,
                ' so the i = 0 and j = 0 terms still count.
                If RDCoeffs(Index0, Index1) <> 0.0 Then
                    SumTermVs1 = SumTermVs1 + RDCoeffs(Index0, Index1) _
                                            * Term1 * (Dnorm - 1.0) ^ Index1
                End If
            Next
        Next Index0

        ' The whole double sum is multiplied by Dnorm before being exponentiated.
        SumTermVs1 = SumTermVs1 * Dnorm
        Tvis1 = Exp(SumTermVs1)

        GetViscosity = (Tvis0 * Tvis1) * 55.071 * (10.0 ^ -6)
    End Function

    ''' <summary>
    ''' Converts a value to the fixed unit set the flag selects: pressure to "psia", temperature to
    ''' "deg. R", and flags 3, 4, 6 and 8 by multiplying by the factor each conversion function
    ''' gives for InUnits.
    ''' </summary>
    Private Function SetStmCalcGuessProp(ByRef IFlag As Integer,
                                         ByRef InValue As Double,
                                         ByRef InUnits As String) As Double

        If EXE_Mode Then On Error Resume Next

        ' Flags 5, 7 and any other value fall to Case Else and return InValue unconverted.
        Select Case (IFlag)
            Case 1:
                'pressure
                SetStmCalcGuessProp = ConvertPressure(InValue, InUnits, "psia", -1)
            Case 2:
                'Temperature
                SetStmCalcGuessProp = ConvertTemperature(InValue, InUnits, "deg. R")
            Case 3: SetStmCalcGuessProp = InValue * Convert_To_Btu_p_lbm(InUnits)
            Case 4:
                SetStmCalcGuessProp = InValue * Convert_To_lbm_ft3(InUnits)
            Case 6:
                SetStmCalcGuessProp = InValue * Convert_To_Btu_p_lbm_R(InUnits)
            Case 8:
                SetStmCalcGuessProp = InValue * Convert_To_Decimal(InUnits)
            Case Else
                SetStmCalcGuessProp = InValue
        End Select

    End Function


    ''' <summary>
    ''' Newton iteration on Tasme at fixed Pasme and Dasme until the property matches
    ''' PropInASMEUnits within a relative 1e-6. It stops after 100 updates with no error flagged,
    ''' leaving the last estimate in Tasme.
    ''' </summary>
    Private Sub IterateToGetTamse(ByRef UserPropType As Integer, ByRef PropInASMEUnits As Double, ByRef stateSaturation As Integer,
                                  ByRef Region As Integer, ByRef Pasme As Double, ByRef Tasme As Double, ByRef Dasme As Double)

        If EXE_Mode Then On Error Resume Next


        Dim SearchCount As Integer
        Dim TestValue As Double
        Dim HighProp As Double
        Dim LowProp As Double
        Dim TestProp As Double

        SearchCount = 0

        'iterating on a temperature value
        Do

            LowProp = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tasme, Dasme, 0.0)
            ' The test divides by the target, so a target of 0 gives an infinite or NaN ratio that
            ' never passes, and the loop runs all 100 updates.
            If Abs((LowProp - PropInASMEUnits) / PropInASMEUnits) < 0.000001 Then
                Exit Do
            End If

            SearchCount = SearchCount + 1
            ' The slope comes from a forward difference with a 0.5% step in temperature. Example:
            ' Tasme 500, LowProp 100, TestProp 101 at 502.5 gives slope 0.4, so a target of 102
            ' moves Tasme to 505.
            TestValue = Tasme * 1.005
            TestProp = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, TestValue, Dasme, 0.0)
            HighProp = (LowProp - TestProp) / (Tasme - TestValue)
            If HighProp <> 0.0 Then
                Tasme = Tasme + (PropInASMEUnits - LowProp) / HighProp
            Else
                ' A zero slope would divide by zero, so the temperature is nudged up 1% and the
                ' next pass tries again.
                Tasme = Tasme * 1.01
            End If

        Loop Until SearchCount >= 100

    End Sub

    ''' <summary>
    ''' Same Newton scheme as IterateToGetTamse but varying Dasme at fixed Pasme and Tasme, with a
    ''' 0.5% density step. IterateToGetPsatTsat calls it with type 1 in region 3 to find the density
    ''' that reproduces a saturation pressure.
    ''' </summary>
    Private Sub IterateToGetDasme(ByRef UserPropType As Integer, ByRef PropInASMEUnits As Double, ByRef stateSaturation As Integer,
                                  ByRef Region As Integer, ByRef Pasme As Double, ByRef Tasme As Double, ByRef Dasme As Double)

        If EXE_Mode Then On Error Resume Next

        Dim SearchCount As Integer
        Dim TestValue As Double
        Dim HighProp As Double
        Dim LowProp As Double
        Dim TestProp As Double

        SearchCount = 0

        'iterating on a density value: this could probably be simpler but this is easy
        Do
            LowProp = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tasme, Dasme, 0.0)
            ' Relative 1e-6 match against the target; the check comes before the counter is
            ' raised, so convergence leaves SearchCount at or below TStar5.
            If Abs((LowProp - PropInASMEUnits) / PropInASMEUnits) < 0.000001 Then
                Exit Do
            End If

            SearchCount = SearchCount + 1
            ' Trial density 0.5% above the current one gives the finite-difference slope; a zero
            ' slope instead raises Dasme by 1%.
            TestValue = Dasme * 1.005
            TestProp = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tasme, TestValue, 0.0)
            HighProp = (LowProp - TestProp) / (Dasme - TestValue)
            If HighProp <> 0.0 Then
                Dasme = Dasme + (PropInASMEUnits - LowProp) / HighProp
            Else
                Dasme = Dasme * 1.01
            End If
        Loop Until SearchCount > TStar5

        ' Reaching the TStar5 cap without a match sets error 9520, which IterateToGetPsatTsat
        ' checks through ErrorNumber.
        If SearchCount > TStar5 Then
            ErrorFlag = True
            ErrorNumber = 9520
            Exit Sub
        End If


    End Sub

End Module
