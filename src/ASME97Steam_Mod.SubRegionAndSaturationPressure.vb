Imports System.Math
Partial Module ASME97Steam_Mod

    '------------------------------------------------------------------------------------------
    'Boundary definitions
    '------------------------------------------------------------------------------------------


    '------------------------------------------------------------------------------------------
    'Rational curve-fit constants
    '------------------------------------------------------------------------------------------

    'N2b->2c region 1-3: [0,1/3] (See IAPWS97 J Report P2b1 - P2c2)
    Const SmallN2b2c_1 As Double = 905.84278514723    'MPa

    Const SmallN2b2c_2 As Double = -0.67955786399241    '-

    Const SmallN2b2c_3 As Double = 0.00012809002730136   'MPa^-1



    'N2a->2b region 1-4: [0,1/4] (See IAPWS97 J Report P3a1 - P3b3)
    Const SmallN2a2b_1 As Double = -3498.98083432139    'MPa

    Const SmallN2a2b_2 As Double = 2575.60716905876    '-

    Const SmallN2a2b_3 As Double = -421.073558227969   'MPa^-1

    Const SmallN2a2b_4 As Double = 27.6349063799944   'MPa^-2


    'N3a->3b region 1-4: (See IAPWS97 J Report P4a1 - P4b3)
    Const SmallN3a3b_1 As Double = 2014.64004206875    'MPa

    Const SmallN3a3b_2 As Double = 3.74696550136983    '-  

    Const SmallN3a3b_3 As Double = -0.0219921901054187   'MPa^-1

    Private Function GetSubRegion97(ByRef Region As Integer, ByRef Property1Type As Integer, ByRef Property1 As Double, ByRef Property2Type As Integer, ByRef Property2 As Double) As Integer
        '**********************************************************************************************************
        'Check region 1 & 2 boundares.  This is the boundary between regions 2 and 3.  Not all boundaries required
        'P3 boundaries are included to be accurate to 0.1 K from the IAPWS97 Revised Release on Formulations for
        'industrial use.  Properties on this border satisfy a simple curve fit in terms of P2b as function of T3
        '**********************************************************************************************************
        If EXE_Mode Then On Error Resume Next
        ' Zero is the "no sub-region" result. It stays 0 for any property-type pair not handled
        ' below, and it is what the caller gets if an error is skipped under On Error Resume Next.
        GetSubRegion97 = 0 'used to identify Problem
        '*************************************Region 1 & 2************************************************
        '**********************************************************************************************************
        'Now test an T, H or P range test.
        '**********************************************************************************************************
        Select Case Region
            Case 2   '*************************************P3a & P3b************************************************
                Select Case Property1Type
                    Case 1  'P Known
                        Select Case Property2Type
                            Case 3  'h Known
                                Dim Pg2b2c As Double
                                Dim PC2b2c As Double = 1.0
                                Dim SC2b2c As Double = 1.0
                                ' At or below 4 the result is 1 whatever the enthalpy.
                                If Property1 <= 4 Then
                                    GetSubRegion97 = 1
                                Else ' P = 4.0 is the lower pressure limit of validity of region 1 and the triple-point-pressure equation (Equation (1) of the revised release on the region 1 backward equations).
                                    ' Quadratic in h with both scale factors at 1.0, so Property2
                                    ' is used as is. For example, h = 3500 gives 905.843 -
                                    ' 2378.453 + 1569.103, about 96.49. P at or below that gives
                                    ' 2, above it gives 3.
                                    Pg2b2c = PC2b2c * (SmallN2b2c_1 + SmallN2b2c_2 * (Property2 / SC2b2c) + SmallN2b2c_3 * Pow(Property2 / SC2b2c, 2))
                                    If Property1 <= Pg2b2c Then
                                        GetSubRegion97 = 2
                                    Else
                                        GetSubRegion97 = 3
                                    End If
                                End If
                            Case 6  's Known
                                If Property1 <= 4 Then
                                    GetSubRegion97 = 1
                                Else ' P = 4.0 is the lower pressure limit of validity of region 1 and the triple-point-pressure equation (Equation (1) of the revised release on the region 1 backward equations).
                                    ' Above 4 only the entropy decides: s of 5.85 or more gives 2,
                                    ' anything lower gives 3.
                                    If Property2 >= 5.85 Then
                                        GetSubRegion97 = 2
                                    Else
                                        GetSubRegion97 = 3
                                    End If
                                End If
                        End Select
                    Case 3  'h Known
                        Select Case Property2Type
                            Case 6  's known
                                Dim Pg, SC2a2b, PC2a2b As Double
                                PC2a2b = 1.0
                                SC2a2b = 1.0
                                ' Below 5.85 the result is 3 without evaluating the cubic.
                                If Property2 < 5.85 Then  'S = 5.85 is the lower entropy limit at the the saturation line, see Equation 6.1 Line 388 in Steam97R7.pas 
                                    GetSubRegion97 = 3
                                Else
                                    ' Cubic in s with unit scaling. For example, s = 6 gives
                                    ' -3498.98 + 15453.64 - 15158.65 + 5969.14, about 2765.15.
                                    ' Property1 holds h in this branch, so h above that value
                                    ' gives 2 and h at or below it gives 1.
                                    Pg = PC2a2b * (SmallN2a2b_1 + SmallN2a2b_2 * (Property2 / SC2a2b) + SmallN2a2b_3 * Pow(Property2 / SC2a2b, 2) + SmallN2a2b_4 * Pow(Property2 / SC2a2b, 3))
                                    If Property1 > Pg Then
                                        GetSubRegion97 = 2
                                    Else
                                        GetSubRegion97 = 1
                                    End If
                                End If
                        End Select
                End Select
                ' Pairs not matched above (for example P with a type other than 3 or 6) return 0.
                Return GetSubRegion97
            Case 3   '*************************************P4a & P4b************************************************
                Select Case Property1Type
                    Case 1  'P Known
                        Select Case Property2Type
                            Case 3  'h Known
                                Dim SC3a3b, PC3a3b, Sis3a3b As Double
                                ' Above PC the split is a cubic in P compared against h. For
                                ' example, P = 25 gives 2014.64 + 93.67 - 13.75 + 1.37, about
                                ' 2095.94. h below that gives 4, otherwise 5.
                                If Property1 > PC Then
                                    SC3a3b = 1.0
                                    PC3a3b = 1.0
                                    Sis3a3b = SC3a3b * (SmallN3a3b_1 + SmallN3a3b_2 * (Property1 / PC3a3b) + SmallN3a3b_3 * Pow(Property1 / PC3a3b, 2) + SmallN3a3b_4 * Pow(Property1 / PC3a3b, 3))
                                    If Property2 < Sis3a3b Then
                                        GetSubRegion97 = 4
                                    Else
                                        GetSubRegion97 = 5
                                    End If
                                Else
                                    Dim Hf3, Hg3, Psat, Tsat, Dsat As Double
                                    ' The estimate from h seeds Psat before the two iteration
                                    ' calls, and Tsat is given a fixed start value.
                                    Psat = GetPsatfromHorS(Property2, Property2Type)
                                    Tsat = 460.123
                                    ' The calls with 0 and then 1 feed Hf3 and Hg3 in turn. Psat,
                                    ' Tsat and Dsat are passed into each call, so the second call
                                    ' starts from whatever the first left in them.
                                    IterateToGetPsatTsat(Property1Type, Property1, 0, 4, Psat, Tsat, Dsat, 0)
                                    Hf3 = GetASME97PropertyResults(Property2Type, 0, 4, Psat, Tsat, Dsat, 0)
                                    IterateToGetPsatTsat(Property1Type, Property1, 1, 4, Psat, Tsat, Dsat, 0)
                                    Hg3 = GetASME97PropertyResults(Property2Type, 1, 4, Psat, Tsat, Dsat, 0)
                                    ' Only Hf3 decides here: h below Hf3 gives 4, at or above
                                    ' gives 5.
                                    If Property2 < Hf3 Then
                                        GetSubRegion97 = 4
                                    Else
                                        GetSubRegion97 = 5
                                    End If

                                End If
                            Case 6  's Known
                                ' With P and s known, s alone decides, and s equal to SC counts as
                                ' 4.
                                If Property2 <= SC Then
                                    GetSubRegion97 = 4
                                Else
                                    GetSubRegion97 = 5
                                End If
                        End Select
                    Case 3  'h Known
                        ' Here Property1 is h and Property2 is s. The curve tests only return a
                        ' result inside their entropy windows. Anything they leave at 0 falls
                        ' through to the s-only split below.
                        If Property1 < HC And Property2 < SC Then
                            'test for hf curve
                            If Property2 > 3.77828134 And Property2 <= SC Then
                                Dim Hf3 As Double
                                Hf3 = GetHffromS(Property2)
                                ' Only an h at or below Hf3 sets 4 here. A larger h is left to the
                                ' fallback, which still gives 4 because s is below SC on this
                                ' path.
                                If Property1 <= Hf3 Then GetSubRegion97 = 4
                            End If
                        ElseIf Property1 > HC And Property2 > SC Then
                            'Test for Hg Region
                            If (Property2 >= SC) And (Property2 < 5.85) Then
                                Dim Hg3 As Double
                                Hg3 = GetHgfromS(Property2)
                                ' The ElseIf already requires s > SC, so the >= SC test cannot
                                ' fail. Only the upper limit of 5.85 narrows this window.
                                If Property1 >= Hg3 Then GetSubRegion97 = 5
                            End If
                        End If
                        ' Fallback: s at or below SC gives 4, above gives 5, the same rule as the
                        ' P-s case.
                        If GetSubRegion97 = 0 Then
                            If Property2 <= SC Then
                                GetSubRegion97 = 4
                            Else
                                GetSubRegion97 = 5
                            End If
                        End If
                End Select
                Return GetSubRegion97
            ' Only regions 2 and 3 are sub-divided. Every other region returns 0.
            Case Else
                GetSubRegion97 = 0
                Return GetSubRegion97  'do not have region
        End Select
    End Function


#Region "P3a and P3b calculations"

    ''' <summary>
    ''' Evaluates nstar times a sum of n_i * (x/xstar - a)^I_i * (x/xstar - b)^J_i, with x = h
    ''' (xstar 2600) or s (xstar 5.2). Any PropertyType other than 3 or 6 leaves phi at 0 and
    ''' returns 0.
    ''' </summary>
    Private Function GetPsatfromHorS(ByRef PropertyValue As Double, ByRef PropertyType As Integer) As Double
        ' Pow overflow gives Infinity or NaN rather than an exception, so a value far outside the
        ' fit range can return a non-finite pressure.
        If EXE_Mode Then On Error Resume Next
        'Purpose
        'This determines the saturation pressure given Property value.

        'Locals
        Dim i As Integer
        Dim phi, hstar, sstar, nstar As Double
        Dim NumTerms As Integer
        Dim tmpIPost(), tmpJPost() As Integer
        Dim tmpNPost() As Double

        Select Case PropertyType
            Case 3 'Known Property is h
                NumTerms = 14
                ' ReDim gives indices 0 to NumTerms. Index 0 is never filled or read, and the I, J and
                ' n tables must stay the same length and order for the loop.
                ReDim tmpIPost(NumTerms), tmpJPost(NumTerms), tmpNPost(NumTerms)
                nstar = 22
                hstar = 2600
                tmpIPost(1) = 0
                tmpIPost(2) = 1
                tmpIPost(3) = 1
                tmpIPost(4) = 1
                tmpIPost(5) = 1
                tmpIPost(6) = 5
                tmpIPost(7) = 7
                tmpIPost(8) = 8
                tmpIPost(9) = 14
                tmpIPost(10) = 20
                tmpIPost(11) = 22
                tmpIPost(12) = 24
                tmpIPost(13) = 28
                tmpIPost(14) = 36


                tmpJPost(1) = 0
                tmpJPost(2) = 1
                tmpJPost(3) = 3
                tmpJPost(4) = 4
                tmpJPost(5) = 36
                tmpJPost(6) = 3
                tmpJPost(7) = 0
                tmpJPost(8) = 24
                tmpJPost(9) = 16
                tmpJPost(10) = 16
                tmpJPost(11) = 3
                tmpJPost(12) = 18
                tmpJPost(13) = 8
                tmpJPost(14) = 24

                tmpNPost(1) = 6.00073641753024E-01
                tmpNPost(2) = -9.36203654849857E+00
                tmpNPost(3) = 2.46590798594147E+01
                tmpNPost(4) = -1.07014222858224E+02
                tmpNPost(5) = -9.15821315805768E+13
                tmpNPost(6) = -8.62332011700662E+03
                tmpNPost(7) = -2.35837344740032E+01
                tmpNPost(8) = 2.52304969384128E+17
                tmpNPost(9) = -3.89718771997719E+18
                tmpNPost(10) = -3.33775713645296E+22
                tmpNPost(11) = 3.56499469636328E+10
                tmpNPost(12) = -1.48547544720641E+26
                tmpNPost(13) = 3.30611514838798E+18
                tmpNPost(14) = 8.13641294467829E+37
                phi = 0
                For i = 1 To NumTerms ' Phi will have final result
                    ' Exponents reach 36 and coefficients reach about 1E37, so the shifted terms
                    ' must stay small; the terms depend on heavy cancellation between each other.
                    phi += tmpNPost(i) * Pow(PropertyValue / hstar - 1.02, tmpIPost(i)) * Pow(PropertyValue / hstar - 0.608, tmpJPost(i))
                Next
                phi = nstar * phi
            Case 6 'Known Property is s
                NumTerms = 10
                ReDim tmpIPost(NumTerms), tmpJPost(NumTerms), tmpNPost(NumTerms)
                nstar = 22
                sstar = 5.2
                tmpIPost(1) = 0
                tmpIPost(2) = 1
                tmpIPost(3) = 1
                tmpIPost(4) = 4
                tmpIPost(5) = 12
                tmpIPost(6) = 12
                tmpIPost(7) = 16
                tmpIPost(8) = 24
                tmpIPost(9) = 28
                tmpIPost(10) = 32

                tmpJPost(1) = 0
                tmpJPost(2) = 1
                tmpJPost(3) = 32
                tmpJPost(4) = 7
                tmpJPost(5) = 4
                tmpJPost(6) = 14
                tmpJPost(7) = 36
                tmpJPost(8) = 10
                tmpJPost(9) = 0
                tmpJPost(10) = 18

                tmpNPost(1) = 6.39767553612785E-01
                tmpNPost(2) = -1.29727445396014E+01
                tmpNPost(3) = -2.24595125848403E+15
                tmpNPost(4) = 1.77466741801846E+06
                tmpNPost(5) = 7.17079349571538E+09
                tmpNPost(6) = -3.78829107169011E+17
                tmpNPost(7) = -9.55586736431328E+34
                tmpNPost(8) = 1.87269814676188E+23
                tmpNPost(9) = 1.19254746466473E+11
                tmpNPost(10) = 1.10649277244882E+36
                phi = 0
                For i = 1 To NumTerms ' Phi will have final result
                    ' Same form as the enthalpy fit, with shifts of 1.03 and 0.699 on s/5.2.
                    phi += tmpNPost(i) * Pow(PropertyValue / sstar - 1.03, tmpIPost(i)) * Pow(PropertyValue / sstar - 0.699, tmpJPost(i))
                Next
                phi = nstar * phi
        End Select

        GetPsatfromHorS = phi

    End Function

#End Region

End Module
