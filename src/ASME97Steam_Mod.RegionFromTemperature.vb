Imports System.Math
Partial Module ASME97Steam_Mod
#Region " Variable decls "
  'Stores the number of linear equation constants
#End Region
#Region " Constant Decls "
  'Physical constants
  'Constants
  'Reducing values for the backward equations p(h,s)
  Const HStar1_BWHS As Double = 3400.0
  Const SStar1_BWHS As Double = 7.6
  Const HStar2_BWHS2a As Double = 4200.0
  Const SStar2_BWHS2a As Double = 12.0
  Const HStar2_BWHS2b As Double = 4100.0
  Const SStar2_BWHS2b As Double = 7.9
  Const HStar2_BWHS2c As Double = 3500.0
  Const PStar3_BWHS3a As Double = 99.0
  Const PStar3_BWHS3b As Double = 16.6
#End Region
#Region " Accessory Functions "

  ''' <summary>
  ''' Returns region of water based on temperature and property data
  ''' </summary>
  ''' <param name="Temperature"></param>
  ''' <param name="PropertyType">3 = enthalpy (H), 4 = density (reciprocal of specific volume),
  ''' 5 = specific volume (V), or 6 = entropy (S).</param>
  ''' <param name="PropertyValueIn"></param>
  ''' <returns>1 - region 1; 2 - region 2; 3 - region 3; 4 - region 4; 5 - region 5; 0 - outside the total range of validity
  ''' 9110 - Outside Temperature range
  ''' 9120 - Outside enthalpy range
  ''' 9130 - Outside specific volume range
  ''' 9140 - Outside density range
  ''' 9150 - Outside entropy range
  ''' 9400 - Outside Range of Validity</returns>
  ''' <remarks></remarks>
  Private Function GetRegion97_Temperature(ByRef Temperature As Double, ByRef PropertyType As Integer, ByRef PropertyValueIn As Double) As Integer
    ' In EXE_Mode a runtime error does not stop the function; execution resumes at the next
    ' statement, so the result may come from partly computed values.
    If EXE_Mode Then On Error Resume Next
    Dim CurrentRegion As Integer
    Dim SubRegion As Integer
    Const dPrecision As Double = 0.001
    GetRegion97_Temperature = 0
    SubRegion = 0
    Dim Psat23BC As Double 'Saturated Pressure at the 2/3 boundary
    Dim Psat1BC As Double 'Pressure at the 1/3 boundary
    'Values on the 0 quality line
    Dim VsatHighPress0 As Double 'Value of V on the 0 quality line at 10 MPA
    Dim VsatLowPress0 As Double 'Value of V on the 0 quality line at the minimum pressure in the Region 5
    Dim UsatHighPress0 As Double
    Dim UsatLowPress0 As Double
    Dim HsatHighPress0 As Double
    Dim HsatLowPress0 As Double
    Dim VSteamSatel23Boundary As Double
    Dim USteamSatel23Boundary As Double
    'Value on the 1.0 quality line
    Dim VsatHighPress1 As Double 'Value of V on the 1.0 quality line at the minimum pressure in the 3/5 overlap region
    Dim VsatLowPress1 As Double 'Value of V on the 1.0 quality line at the minimum pressure in the 1/4 overlap region
    Dim UsatHighPress1 As Double
    Dim UsatLowPress1 As Double
    Dim HsatHighPress1 As Double
    Dim HsatLowPress1 As Double
    Dim CurrentPresInput As Double



    'Setup Dummy variables to represent the sat values of the properties being checked
    Dim dTemp1, dTemp2, dTemp3, dTemp4, dTemp5, dTemp6, dPressure As Double
    'Save the value so it cant get modified by other calls to this function
    CurrentPresInput = PropertyValueIn
    'Outside the range of validity for all regions.

    If Temperature < TMIN Or Temperature > T5max Then
      ErrorFlag = True
      ErrorNumber = 9110
      GetRegion97_Temperature = 0 ' if the temperature is bad, it isn't worth checking the pressure
    Else
      Select Case PropertyType
        Case 3 'Temperature and enthalpy input
          If Temperature >= TMAX And Temperature <= T5max Then
            'Enthalpy @ 10 MPa, T
            dTemp1 = GetASME97PropertyResults(3, 0, 5, P5max, Temperature, 1, 1)

            'Enthalpy @ 0.0006112 MPa, T
            dTemp2 = GetASME97PropertyResults(3, 0, 5, PMIN, Temperature, 1, 1)
            ' At a fixed temperature in region 5, a higher pressure gives a lower value, so the 10
            ' MPa result is the lower bound and the PMIN result is the upper bound.
            If CurrentPresInput < dTemp1 Or CurrentPresInput > dTemp2 Then
              ErrorFlag = True
              ErrorNumber = 9120
              GetRegion97_Temperature = 0 ' if the pressure is outside the range for region 5, the region is considered bad.
            Else
              GetRegion97_Temperature = 5
            End If
          Else
            'This section is for calculating the region 2/3 line.
            'Value for region 3 or 2 is determined by whether the pressure is greater than or less than this value
            dPressure = 1.0
            ' Region used for the 100 MPa bound: region 2 at or above T23max, region 3 from T1max
            ' to below T23max, region 1 below T1max.
            If Temperature >= T23max Then
              CurrentRegion = 2
            Else
              If Temperature >= T1max Then
                CurrentRegion = 3
                ' For region 3, dPressure carries a density rather than a pressure: the density
                ' guess at 100 MPa is passed as the density argument of the property call that
                ' follows.
                dPressure = InitialDensityGuessPT_Region3(100, Temperature)
                IterateToGetDasme(1, 100, 0, CurrentRegion, 100, Temperature, dPressure)
                ' ErrorNumber is module-level and is not cleared by this function, so this exits
                ' with region 0 whenever it is nonzero, including a value left from an earlier
                ' call.
                If ErrorNumber > 0 Then Exit Function
              Else
                CurrentRegion = 1
              End If
            End If
            'Enthalpy @ 100 MPa, T
            dTemp1 = GetASME97PropertyResults(3, 0, CurrentRegion, 100, Temperature, dPressure, 1)

            'Enthalpy @ 0.0006112 MPa, T
            dTemp2 = GetASME97PropertyResults(3, 0, 2, PMIN, Temperature, 1, 1)

            Dim SteamSaturationCurve As Boolean
            SteamSaturationCurve = True
            If Temperature < 647.096 And Temperature < T1max Then
              dPressure = GetPsat(Temperature)
              dTemp3 = GetASME97PropertyResults(3, 0, 4, dPressure, Temperature, 1, 1)
              ' When the saturated-liquid enthalpy lies below the 100 MPa value, an input below
              ' the 100 MPa value is still accepted down to the saturated value, and the two-phase
              ' test is skipped for it.
              If dTemp3 < dTemp1 Then
                If CurrentPresInput > dTemp1 Then
                  SteamSaturationCurve = True
                Else
                  dTemp1 = dTemp3
                  SteamSaturationCurve = False
                End If
              End If
            End If
            If CurrentPresInput < dTemp1 Or CurrentPresInput > dTemp2 Then
              ErrorFlag = True
              ErrorNumber = 9120
              GetRegion97_Temperature = 0
            Else
              'Pressure being used is between the max and min in region 2 or 1, we still need to check saturation curve
              If Temperature < 647.096 Then
                dPressure = GetPsat(Temperature) 'Saturated Pressure at the T
                IterateToGetPsatTsat(2, Temperature, 0, 4, dPressure, Temperature, VsatHighPress0, 1)  'Saturated value of V0 at T
                If ErrorNumber > 0 Then Exit Function
                IterateToGetPsatTsat(2, Temperature, 1, 4, dPressure, Temperature, VsatHighPress1, 1)  'Saturated value of V1 at T
                If ErrorNumber > 0 Then Exit Function
                UsatHighPress0 = GetASME97PropertyResults(3, 0, 4, dPressure, Temperature, VsatHighPress0, 1)
                UsatHighPress1 = GetASME97PropertyResults(3, 1, 4, dPressure, Temperature, VsatHighPress1, 1)

                If SteamSaturationCurve = True Then
                  If CurrentPresInput >= UsatHighPress0 And CurrentPresInput <= UsatHighPress1 Then
                    GetRegion97_Temperature = 4
                    Exit Function
                  End If
                End If
              End If

              If Temperature <= T1max Then
                If SteamSaturationCurve = True Then
                  If CurrentPresInput < UsatHighPress0 Then
                    GetRegion97_Temperature = 1
                  ElseIf CurrentPresInput > UsatHighPress1 Then
                    GetRegion97_Temperature = 2
                  End If
                Else
                  ' With the two-phase test switched off, an input between the saturated liquid
                  ' and vapour values is classed as region 1; an input at or below the
                  ' saturated-liquid value is left at 0 and reported as 9400.
                  If CurrentPresInput > UsatHighPress1 Then
                    GetRegion97_Temperature = 2
                  ElseIf CurrentPresInput > UsatHighPress0 Then
                    GetRegion97_Temperature = 1
                  End If
                End If
              Else
                If Temperature > T23max Then
                  GetRegion97_Temperature = 2
                Else
                  ' Between T1max and T23max the region 2 value at the 2/3 boundary pressure
                  ' splits the states: at or above it is region 2, below it is region 3.
                  dPressure = GetP23Boundary(Temperature)  'pressure at the 2/3 boundary
                  dTemp1 = GetASME97PropertyResults(3, 0, 2, dPressure, Temperature, 1, 1)
                  If CurrentPresInput >= dTemp1 Then
                    GetRegion97_Temperature = 2
                  Else
                    GetRegion97_Temperature = 3
                  End If
                End If
              End If
              If GetRegion97_Temperature = 0 Then
                ErrorFlag = True
                ErrorNumber = 9400
              End If
            End If
          End If
        Case 4, 5 'Temperature and specific volume (including reciprocal of specific volume)
          If PropertyType = 4 Then
            ' Density is turned into specific volume so that both property types share the volume
            ' bounds below, with only the error code differing. A density of 0 gives positive
            ' infinity in Double arithmetic, which then fails the upper bound.
            CurrentPresInput = 1 / CurrentPresInput
          End If
          If Temperature >= TMAX And Temperature <= T5max Then
            'Value for V at T and 10 MPa
            dTemp1 = GetASME97PropertyResults(5, 0, 5, P5max, Temperature, 1, 1)

            'Value of V @ T for pressure @ 0.0006112 MPa 
            dTemp2 = GetASME97PropertyResults(5, 0, 5, PMIN, Temperature, 1, 1)
            If CurrentPresInput < dTemp1 Or CurrentPresInput > dTemp2 Then
              ErrorFlag = True
              If PropertyType = 5 Then
                ErrorNumber = 9130
              Else
                ErrorNumber = 9140
              End If
              GetRegion97_Temperature = 0 ' if the pressure is outside the range for region 5, the region is considered bad.
            Else
              GetRegion97_Temperature = 5
            End If
          Else
            dPressure = 1.0
            If Temperature >= T23max Then
              CurrentRegion = 2
            Else
              If Temperature >= T1max Then
                CurrentRegion = 3
                dPressure = InitialDensityGuessPT_Region3(100, Temperature)
                IterateToGetDasme(1, 100, 0, CurrentRegion, 100, Temperature, dPressure)
                If ErrorNumber > 0 Then Exit Function
              Else
                CurrentRegion = 1
              End If
            End If
            'Setup Dummy variables to represent the specific volume values of the properties being checked
            'Value of V @ T for pressure @ 100 MPa
            dTemp1 = GetASME97PropertyResults(5, 0, CurrentRegion, 100, Temperature, dPressure, 1)
            'Value of V @ T for pressure @ 0.0006112 MPa 
            dTemp2 = GetASME97PropertyResults(5, 0, 2, PMIN, Temperature, 1, 1)

            If CurrentPresInput < dTemp1 Or CurrentPresInput > dTemp2 Then
              ErrorFlag = True
              If PropertyType = 5 Then
                ErrorNumber = 9130
              Else
                ErrorNumber = 9140
              End If
              GetRegion97_Temperature = 0
            Else
              If Temperature < 647.096 Then
                dPressure = GetPsat(Temperature) 'Saturated Pressure at the given T
                If Temperature > T1max Then
                  IterateToGetPsatTsat(2, Temperature, 0, 4, dPressure, Temperature, VsatHighPress0, 1) 'Saturated value at t on the 0q line
                  If ErrorNumber > 0 Then Exit Function
                  IterateToGetPsatTsat(2, Temperature, 1, 4, dPressure, Temperature, VsatHighPress1, 1) 'Saturated value at t on the 1q line
                  If ErrorNumber > 0 Then Exit Function
                  dTemp5 = 1 / VsatHighPress0
                  dTemp6 = 1 / VsatHighPress1
                Else
                  dTemp5 = GetASME97PropertyResults(5, 0, 4, dPressure, Temperature, 1, 1) 'Saturated value of V at t on the 0q line
                  dTemp6 = GetASME97PropertyResults(5, 1, 4, dPressure, Temperature, 1, 1) 'Saturated value of V at t on the 1q line
                End If

                If CurrentPresInput >= dTemp5 And CurrentPresInput <= dTemp6 Then
                  GetRegion97_Temperature = 4
                  Exit Function
                End If
              End If

              ' Strict less-than here, unlike the enthalpy and entropy cases, so exactly T1max
              ' falls to the region 2/3 test.
              If Temperature < T1max Then
                If CurrentPresInput < dTemp5 Then
                  GetRegion97_Temperature = 1
                Else
                  ' An input between the saturated values has already returned region 4; only
                  ' values above the vapour value are region 2.
                  If CurrentPresInput > dTemp6 Then GetRegion97_Temperature = 2
                End If
              Else
                If Temperature > T23max Then
                  GetRegion97_Temperature = 2
                Else
                  dPressure = GetP23Boundary(Temperature) 'pressure at the 2/3 boundary
                  dTemp1 = GetASME97PropertyResults(5, 0, 2, dPressure, Temperature, 1, 1)
                  If CurrentPresInput >= dTemp1 Then
                    GetRegion97_Temperature = 2
                  Else
                    GetRegion97_Temperature = 3
                  End If
                End If
              End If
              If GetRegion97_Temperature = 0 Then
                ErrorFlag = True
                ErrorNumber = 9400
              End If
            End If
          End If
        Case 6 'Temperature and entropy input
          If Temperature >= TMAX And Temperature <= T5max Then
            dTemp1 = GetASME97PropertyResults(6, 0, 5, P5max, Temperature, 1, 1) 'Value for S at T and 10 MPa

            dTemp2 = GetASME97PropertyResults(6, 0, 5, PMIN, Temperature, 1, 1) ' Value of S @ T for pressure @ 0.0006112 MPa 
            If CurrentPresInput < dTemp1 Or CurrentPresInput > dTemp2 Then
              ErrorFlag = True
              ErrorNumber = 9150
              GetRegion97_Temperature = 0
            Else
              GetRegion97_Temperature = 5
            End If
          Else
            dPressure = 1.0
            If Temperature >= T23max Then
              CurrentRegion = 2
            Else
              If Temperature >= T1max Then
                CurrentRegion = 3
                dPressure = InitialDensityGuessPT_Region3(100, Temperature)
                IterateToGetDasme(1, 100, 0, CurrentRegion, 100, Temperature, dPressure)
                If ErrorNumber > 0 Then Exit Function
              Else
                CurrentRegion = 1
              End If
            End If
            dTemp1 = GetASME97PropertyResults(6, 0, CurrentRegion, 100, Temperature, dPressure, 1) 'Value of S @ T for pressure @ 100 MPa
            dTemp2 = GetASME97PropertyResults(6, 0, 2, PMIN, Temperature, 1, 1) 'Value of S @ T for pressure @ 0.0006112 MPa
            If CurrentPresInput < dTemp1 Or CurrentPresInput > dTemp2 Then
              ErrorFlag = True
              ErrorNumber = 9150
              GetRegion97_Temperature = 0
            Else
              If Temperature < 647.096 Then
                dPressure = GetPsat(Temperature) 'Saturated Pressure at the T
                IterateToGetPsatTsat(2, Temperature, 0, 4, dPressure, Temperature, VsatHighPress0, 1) 'Saturated value at t on the 0q line
                If ErrorNumber > 0 Then Exit Function
                IterateToGetPsatTsat(2, Temperature, 1, 4, dPressure, Temperature, VsatHighPress1, 1) 'Saturated value at t on the 1q line
                If ErrorNumber > 0 Then Exit Function

                dTemp5 = GetASME97PropertyResults(6, 0, 4, dPressure, Temperature, VsatHighPress0, 1) 'Saturated value of S at t on the 0q line
                dTemp6 = GetASME97PropertyResults(6, 1, 4, dPressure, Temperature, VsatHighPress1, 1) 'Saturated value of S at t on the 1q line
                If CurrentPresInput >= dTemp5 And CurrentPresInput <= dTemp6 Then
                  GetRegion97_Temperature = 4
                  Exit Function
                End If
              End If

              If Temperature <= T1max Then
                If CurrentPresInput < dTemp5 Then
                  GetRegion97_Temperature = 1
                ElseIf CurrentPresInput > dTemp6 Then
                  GetRegion97_Temperature = 2
                End If
              Else
                If Temperature > T23max Then
                  GetRegion97_Temperature = 2
                Else
                  dPressure = GetP23Boundary(Temperature)
                  dTemp2 = GetASME97PropertyResults(6, 0, 2, dPressure, Temperature, 1, 1)
                  If CurrentPresInput >= dTemp2 Then
                    GetRegion97_Temperature = 2
                  Else
                    GetRegion97_Temperature = 3
                  End If
                End If
              End If
              If GetRegion97_Temperature = 0 Then
                ErrorFlag = True
                ErrorNumber = 9400
              End If
            End If
          End If
      End Select
    End If
  End Function

  ''' <summary>
  ''' Initial density for region 3 iteration, obtained by interpolating in temperature between
  ''' densities on the region boundaries at the same pressure.
  ''' </summary>
  Private Function InitialDensityGuessPT_Region3(ByRef Pressure As Double, ByRef Temperature As Double, Optional ByVal IsSaturated As Boolean = False, Optional ByVal SaturatedState As Integer = 0) As Double
    If EXE_Mode Then On Error Resume Next
    'Description: This function gets the density at a given pressure and temperature
    Dim Value1, Value2, Value3, T23BC, TSReg3 As Double
    Dim PBoundaryGreaterThanCritcal As Boolean
    ' Above the critical pressure there is no saturation line, so the interpolation runs between
    ' region 1 at T1max and region 2 at the 2/3 boundary temperature.
    If Pressure > PC Then
      T23BC = GetT23Boundary(Pressure)

      'For the 1/3 Boundary use the constant Tbr as the temperature , this insures that if the temperature is between Tbr and 623.15K - that the density returned is to the left of the 1/3 boundary
      Value3 = GetASME97PropertyResults(4, 2, 1, Pressure, T1max, Value3, 0)
      'For the 2/3 boundary, use the temperature T23 
      Value2 = GetASME97PropertyResults(4, 2, 2, Pressure, T23BC, Value2, 0)

      Return CommonNumbers.Interpolate_Y(Temperature, T1max, T23BC, Value3, Value2)
    Else
      TSReg3 = GetTsat(Pressure)
      ' When IsSaturated is set, SaturatedState 1 selects the vapour side and any other value the
      ' liquid side, regardless of the temperature.
      If IsSaturated = True Then
        If SaturatedState = 1 Then
          PBoundaryGreaterThanCritcal = True
        Else
          PBoundaryGreaterThanCritcal = False
        End If
      Else
        If Temperature > TSReg3 Then
          PBoundaryGreaterThanCritcal = True
        Else
          PBoundaryGreaterThanCritcal = False
        End If
      End If
      If PBoundaryGreaterThanCritcal = True Then
        T23BC = GetT23Boundary(Pressure)
        'For the 2/3 boundary, use the temperature T23 
        IterateToGetPsatTsat(1, Pressure, 1, 4, Pressure, TSReg3, Value1, 0)
        Value2 = GetASME97PropertyResults(4, 2, 2, Pressure, T23BC, Value2, 0)
        Return CommonNumbers.Interpolate_Y(Temperature, TSReg3, T23BC, Value1, Value2)
      Else
        Value3 = GetASME97PropertyResults(4, 2, 1, Pressure, T1max, Value3, 0)
        IterateToGetPsatTsat(1, Pressure, 0, 4, Pressure, TSReg3, Value1, 0)
        Return CommonNumbers.Interpolate_Y(Temperature, T1max, TSReg3, Value3, Value1)
      End If
    End If
  End Function

  ''' <summary>
  ''' Returns region of water based on entropy and enthalpy data
  ''' Returns only regions 1,2, and 3 if the property data is H and S, 
  ''' the only other available combinations are region 3e or 3w or 4
  ''' </summary>
  ''' <param name="Enthalpy">Enthalpy (HStru)</param>
  ''' <param name="Entropy">Entropy (SStru)</param>
  ''' <returns>1 - region 1; 2 - region 2; 3 - region 3; 4 - region 4; 5 - region 5; 0 - outside the total range of validity
  ''' 9120 - Outside Enthalpy range
  ''' 9160 - Outside Entropy Range
  ''' 9290 - Below saturated entropy of liquid (this case will put the calculation in the wet vapor region)
  ''' 9170 - Outside Region 4 H-S ranges
  '''  9150 - Property out of limits (temperature limits, density limits, pressure limits)
  ''' 9400 - Outside Range of Validity</returns>
  Private Function GetRegion97_HandS(ByRef Enthalpy As Double, ByRef Entropy As Double) As Integer
    If EXE_Mode Then On Error Resume Next
    GetRegion97_HandS = 0
    'Value of S(P,T) at the saturation point for pressure = Psat(tsat)
    Dim TasmeAtEntropy, dPasme, HPre2, HPre1, Entropy23Boundary, dTasme23 As Double
    Dim dTemp1, dTemp2 As Double
    Dim CheckEnthalpy As Double

    'Enthalpy @ TMIN, PMIN
    Dim H1min As Double
    'Enthalpy @ TMAX, PMIN
    Dim H2max As Double
    'Entropy @ TMIN, PMIN
    Dim S1min As Double
    'Entropy @ TMAX, PMIN
    Dim S2max As Double
    'Enthalpy on the 1/3 boundary at Entropy is passed
    Dim dH1w, dH2e, dH3e, dDasme, dS5min, dS5max As Double


    'Get the enthalpy and entropy values at the most important points
    H1min = GetASME97PropertyResults(3, 0, 1, PMIN, TMIN, 1, 0) 'Get the value for enthalpy at lower properties
    H2max = GetASME97PropertyResults(3, 0, 2, PMIN, TMAX, 1, 0) 'Get the value for enthalpy at upper properties
    S1min = GetASME97PropertyResults(6, 0, 1, PMIN, TMIN, 1, 0) 'Get the value for entropy at lower properties
    S2max = GetASME97PropertyResults(6, 0, 2, PMIN, TMAX, 1, 0) 'Get the value for entropy at upper properties

    'Check to see if the enthalpy and entropy are in the overall range
    If Enthalpy < H1min Or Enthalpy > H2max Then
      ErrorFlag = True
      ErrorNumber = 9120
      Exit Function
    Else
      If Entropy < S1min Or Entropy > S2max Then
        ErrorFlag = True
        ErrorNumber = 9150
        Exit Function
      End If
    End If

    'Check to see if the entropy and enthalpy is in the saturated water / steam regions 
    If Entropy >= -0.0001545495919 And Entropy <= SC Then
      CheckEnthalpy = GetHffromS(Entropy)
    Else
      If Entropy >= SC And Entropy <= 9.155759395 Then
        CheckEnthalpy = GetHgfromS(Entropy)
      End If
    End If

    ' Below the saturation line the function returns 4 but also sets ErrorFlag with 9290, so
    ' callers must check the error state even when a region comes back.
    If Enthalpy < CheckEnthalpy Then
      GetRegion97_HandS = 4
      ErrorFlag = True
      ErrorNumber = 9290
      Exit Function
    End If

    ' Outside the range of validity for all regions.

    'Value of H on the TMAX curve at PMIN
    dH2e = GetASME97PropertyResults(3, 0, 2, PMIN, TMAX, 1, 0)

    'Value of S on the TMAX curve at PMIN
    dH3e = GetASME97PropertyResults(6, 0, 2, PMIN, TMAX, 1, 0)

    If Enthalpy > dH2e Or Entropy > dH3e Then
      ErrorFlag = True
      ErrorNumber = 9160
      Exit Function
    ElseIf Entropy < 3.397782955 Then
      dDasme = 100
      TasmeAtEntropy = GetTasmeFromBackwardEquations(dDasme, 6, Entropy, 1)
      dH1w = GetASME97PropertyResults(3, 0, 1, 100, TasmeAtEntropy, 0, 0)
      If Enthalpy < dH1w Then
        GetRegion97_HandS = 1
      Else
        ErrorFlag = True
        ErrorNumber = 9170
      End If
    ElseIf Entropy >= 3.397782955 And Entropy <= 3.77828134 Then
      Entropy23Boundary = GetH13Boundary(Entropy)
      If Enthalpy < Entropy23Boundary Then
        GetRegion97_HandS = 1
      Else ' Check R3
        dDasme = 100
        dTasme23 = GetTasmeFromBackwardEquations(dDasme, 6, Entropy, 3)
        dDasme = GetDasmeFromBackwardEquations(100, 6, Entropy, 3)
        dH1w = GetASME97PropertyResults(3, 0, 3, 100, dTasme23, dDasme, 0)

        If Enthalpy <= dH1w Then
          GetRegion97_HandS = 3
        Else
          ErrorFlag = True
          ErrorNumber = 9170
        End If
      End If
    ElseIf Entropy > 3.77828134 And Entropy <= 5.048096828 Then
      dDasme = 100
      TasmeAtEntropy = GetTasmeFromBackwardEquations(dDasme, 6, Entropy, 3)
      dDasme = GetDasmeFromBackwardEquations(100, 6, Entropy, 3)
      dH2e = GetASME97PropertyResults(3, 0, 3, 100, TasmeAtEntropy, dDasme, 0)

      If Enthalpy <= dH2e Then
        GetRegion97_HandS = 3
      Else
        ErrorFlag = True
        ErrorNumber = 9170
      End If
    ElseIf Entropy > 5.048096828 And Entropy <= 5.260578707 Then
      ' Within this entropy band, lower enthalpies are region 3 and higher ones are region 2, with
      ' the region 2 side capped by the 100 MPa enthalpy. The band in between is settled by
      ' pressure.
      If Enthalpy <= 2563.592004 Then
        GetRegion97_HandS = 3
      ElseIf Enthalpy >= 2812.942061 Then
        dDasme = 100
        TasmeAtEntropy = GetTasmeFromBackwardEquations(dDasme, 6, Entropy, 2)
        dH1w = GetASME97PropertyResults(3, 0, 2, 100, TasmeAtEntropy, 0, 0)
        If Enthalpy <= dH1w Then
          GetRegion97_HandS = 2
        Else
          ErrorFlag = True
          ErrorNumber = 9170
        End If
      Else
        'Compare the pressure with the pressure on the 2/3 boundary
        dTemp1 = GetT23_HSBoundary(Enthalpy, Entropy)
        ' The region 2 backward pressure is compared with the boundary pressure at the 2/3
        ' boundary temperature; a pressure above the boundary places the state in region 3.
        dPasme = GetPasmeFromBackwardEquations(Enthalpy, Entropy, 2)
        dTemp2 = GetP23Boundary(dTemp1)
        If dPasme > dTemp2 Then
          GetRegion97_HandS = 3
        Else
          GetRegion97_HandS = 2
        End If
      End If
    ElseIf Entropy > 5.260578707 Then
      dDasme = 100
      TasmeAtEntropy = GetTasmeFromBackwardEquations(dDasme, 6, Entropy, 2)
      dH1w = GetASME97PropertyResults(3, 0, 2, 100, TasmeAtEntropy, 0, 0)
      If Enthalpy <= dH1w Then
        GetRegion97_HandS = 2
      Else
        ErrorFlag = True
        ErrorNumber = 9170
      End If
    Else
      ' Every real entropy falls into one of the bands above, so this branch is reached only when
      ' Entropy is NaN: NaN fails every comparison, including the range checks, and is reported
      ' here as 9400.
      If GetRegion97_HandS = 0 Then
        ErrorFlag = True
        ErrorNumber = 9400
      End If
    End If
  End Function

  ''' <summary>
  ''' Pressure in MPa from enthalpy and entropy via the backward equations. A region outside 1 to 3,
  ''' or a subregion with no matching case, returns 0.
  ''' </summary>
  Private Function GetPasmeFromBackwardEquations(ByRef Enthalpy As Double, ByRef Entropy As Double, ByRef Region As Integer) As Double
    If EXE_Mode Then On Error Resume Next
    Dim CapIPower, SubRegionN As Integer
    Select Case Region
      Case 1
        ' Loads the shared constant arrays used by the loop below, so it must run before the sum;
        ' the constants are read from index 1 to NumBackwardEqConstantValues.
        SetPressureBackwardEquationConstantValues(Region, 0)
        GetPasmeFromBackwardEquations = 0
        For CapIPower = 1 To NumBackwardEqConstantValues
          ' Reduced variables, for example h = 3400 and s = 7.6, give 1.05 for both terms.
          GetPasmeFromBackwardEquations = GetPasmeFromBackwardEquations + SmallN_bw(CapIPower) * (Enthalpy / HStar1_BWHS + 0.05) ^ CapI_bw(CapIPower) * (Entropy / SStar1_BWHS + 0.05) ^ CapJ_bw(CapIPower)
        Next
        GetPasmeFromBackwardEquations = 100 * GetPasmeFromBackwardEquations
      Case 2
        ' Determine which subregion is correct
        SubRegionN = GetSubRegion97(Region, 3, Enthalpy, 6, Entropy)
        SetPressureBackwardEquationConstantValues(Region, SubRegionN)
        Select Case SubRegionN
          Case 1
            GetPasmeFromBackwardEquations = 0.0
            For CapIPower = 1 To NumBackwardEqConstantValues
              GetPasmeFromBackwardEquations = GetPasmeFromBackwardEquations + SmallN_bw(CapIPower) * (Enthalpy / HStar2_BWHS2a - 0.5) ^ CapI_bw(CapIPower) * (Entropy / SStar2_BWHS2a - 1.2) ^ CapJ_bw(CapIPower)
            Next
            ' Subregion 2a scales the fourth power of the sum by 4 MPa, while 2b and 2c scale it
            ' by 100 MPa.
            GetPasmeFromBackwardEquations = 4.0 * GetPasmeFromBackwardEquations ^ 4.0
          Case 2
            GetPasmeFromBackwardEquations = 0.0
            For CapIPower = 1 To NumBackwardEqConstantValues
              GetPasmeFromBackwardEquations = GetPasmeFromBackwardEquations + SmallN_bw(CapIPower) * (Enthalpy / HStar2_BWHS2b - 0.6) ^ CapI_bw(CapIPower) * (Entropy / SStar2_BWHS2b - 1.01) ^ CapJ_bw(CapIPower)
            Next
            GetPasmeFromBackwardEquations = 100 * GetPasmeFromBackwardEquations ^ 4.0
          Case 3
            GetPasmeFromBackwardEquations = 0.0
            For CapIPower = 1 To NumBackwardEqConstantValues
              GetPasmeFromBackwardEquations = GetPasmeFromBackwardEquations + SmallN_bw(CapIPower) * (Enthalpy / HStar2_BWHS2c - 0.7) ^ CapI_bw(CapIPower) * (Entropy / SStar2_BWHS2c - 1.1) ^ CapJ_bw(CapIPower)
            Next
            GetPasmeFromBackwardEquations = 100 * GetPasmeFromBackwardEquations ^ 4.0
        End Select
      Case 3
        SubRegionN = GetSubRegion97(Region, 3, Enthalpy, 6, Entropy)
        SetPressureBackwardEquationConstantValues(Region, SubRegionN)
        Select Case SubRegionN
          ' Region 3 subregions are numbered 4 and 5 here; 5 divides by the sum, so a zero sum
          ' gives an infinite pressure.
          Case 4
            GetPasmeFromBackwardEquations = 0.0
            For CapIPower = 1 To NumBackwardEqConstantValues
              GetPasmeFromBackwardEquations = GetPasmeFromBackwardEquations + SmallN_bw(CapIPower) * (Enthalpy / 2300.0 - 1.01) ^ CapI_bw(CapIPower) * (Entropy / 4.4 - 0.75) ^ CapJ_bw(CapIPower)
            Next
            GetPasmeFromBackwardEquations = PStar3_BWHS3a * GetPasmeFromBackwardEquations
          Case 5
            GetPasmeFromBackwardEquations = 0.0
            For CapIPower = 1 To NumBackwardEqConstantValues
              GetPasmeFromBackwardEquations = GetPasmeFromBackwardEquations + SmallN_bw(CapIPower) * (Enthalpy / 2800.0 - 0.681) ^ CapI_bw(CapIPower) * (Entropy / 5.3 - 0.792) ^ CapJ_bw(CapIPower)
            Next
            GetPasmeFromBackwardEquations = PStar3_BWHS3b / GetPasmeFromBackwardEquations
        End Select
    End Select
  End Function
#End Region
End Module
