' Computes a density for region 3 and a temperature for regions 1 to 3 from pressure and a second
' property, given as code 3 or 6, by summing series of the form n·a^I·b^J with a reduced pressure
' a and a reduced second property b. For density and for the temperature branches with subregions,
' GetSubRegion97 first picks a subregion, a Set…ConstantValues routine then loads that subregion's
' terms into the shared module values NumBackwardEqConstantValues, CapI_bw, CapJ_bw and SmallN_bw,
' and a loop sums them and scales the result. Each load replaces the previous one, so it must come
' right before its sum, and two evaluations cannot interleave. GetH13Boundary is separate: it
' keeps its own coefficients and maps entropy to an enthalpy boundary value.
Partial Module ASME97Steam_Mod

    ''' <summary>
    ''' Divisors of Property2Value in GetTasmeFromBackwardEquations for region 2 with code 6. This
    ''' one is used in subregion 2, where the second base is P5max minus the quotient. The next one
    ''' is used in subregion 3, where the base is 2 minus the quotient.
    ''' </summary>
    Private Const SStar2_BWPS2b As Double = 0.7853
    Private Const SStar2_BWPS2c As Double = 2.9251


    ''' <summary>
    ''' Only region 3 with code 3 or 6 and subregion 4 or 5 produces a series. The scaled sum from
    ''' the matching branch is inverted at the end, so the series itself gives the reciprocal of the
    ''' returned density.
    ''' </summary>
    Private Function GetDasmeFromBackwardEquations(ByRef Pressure As Double, ByRef Property2 As Integer, ByRef Property2Value As Double, ByRef Region As Integer) As Double
        ' Purpose: returns the density from the backward equations in region 3
        ' sets CapI and CapJ for the properties in sub SetDensityBackwardEquationConstantValues, don't remove that call
        ' Inputs:  Pressure in bar, Property2, Property2Value, Region
        ' Outputs: Density
        Dim Dasme As Double
        Dim I As Integer
        Dim TempSubRegion As Integer

        ' When EXE_Mode is true, a runtime error in any statement is skipped and execution resumes
        ' at the next one. A failed lookup or fill therefore leaves whatever the locals and shared
        ' arrays already held.
        If (EXE_Mode) Then On Error Resume Next

        Select Case Property2
            Case 3
                Select Case Region
                    Case 3
                        TempSubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value) ' find out the subregion within which the point lies
                        ' Must come after the subregion lookup, because the fill is keyed on
                        ' TempSubRegion. It must also come before the loop, because the loop bound
                        ' and the three arrays the loop reads are the shared values this call
                        ' overwrites.
                        Call SetDensityBackwardEquationConstantValues(Region, Property2, TempSubRegion) ' this assigns the constants in region 3
                        ' Only subregions 4 and 5 have branches. Any other returned value skips
                        ' the sum and leaves Dasme at 0.
                        Select Case TempSubRegion


                            Case 4
                                Dasme = 0# ''0
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: at Pressure 500 the pressure base is 500/100 +
                                    ' 0.128 = 5.128. The second base is Property2Value divided by
                                    ' HStar3_BWVPHa, minus 0.727.
                                    Dasme = Dasme + SmallN_bw(I) * (Pressure / 100 + 0.128) ^ CapI_bw(I) * (Property2Value / HStar3_BWVPHa - 0.727) ^ CapJ_bw(I)
                                Next I
                                ' The sum is scaled here and inverted only at the end. For a sum
                                ' of 100, Dasme becomes 0.28 and the function returns about 3.571.
                                Dasme = 0.0028# * Dasme
                            Case 5
                                Dasme = 0.0# ''0
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: Pressure 500 and Property2Value 2800 give bases
                                    ' 5.0661 and 1 - 0.72 = 0.28.
                                    Dasme = Dasme + SmallN_bw(I) * (Pressure / 100 + 0.0661) ^ CapI_bw(I) * (Property2Value / 2800 - 0.72) ^ CapJ_bw(I)
                                Next I
                                ' For a sum of 10 this gives 0.088, so the function returns
                                ' 1/0.088, about 11.36.
                                Dasme = 0.0088# * Dasme
                        End Select
                End Select
            ' Same lookup-then-fill order as above, but the fill loads the code-6 sets, so the
            ' loops run 28 or 31 terms instead of 32 or 30.
            Case 6
                Select Case Region
                    Case 3
                        TempSubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value) ' find out the subregion within which the point lies
                        Call SetDensityBackwardEquationConstantValues(Region, Property2, TempSubRegion) ' this assigns the constants in region 3
                        Select Case TempSubRegion


                            Case 4
                                Dasme = 0.0# ''0
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: Pressure 300 and Property2Value 4.4 give bases 3 +
                                    ' 0.187 = 3.187 and 1 - 0.755 = 0.245.
                                    Dasme = Dasme + SmallN_bw(I) * (Pressure / 100 + 0.187) ^ CapI_bw(I) * (Property2Value / 4.4 - 0.755) ^ CapJ_bw(I)
                                Next I
                                ' The scale factors 0.0028 and 0.0088 are the same as in the
                                ' code-3 branches for subregions 4 and 5.
                                Dasme = 0.0028# * Dasme
                            Case 5
                                Dasme = 0# ''0
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: Pressure 300 and Property2Value 5.3 give bases
                                    ' 3.298 and 1 - 0.816 = 0.184.
                                    Dasme = Dasme + SmallN_bw(I) * (Pressure / 100 + 0.298) ^ CapI_bw(I) * (Property2Value / 5.3 - 0.816) ^ CapJ_bw(I)
                                Next I
                                Dasme = 0.0088# * Dasme
                        End Select

                End Select
        End Select

        ' When no branch matched, Dasme is still 0. Dividing by a Double zero then returns
        ' positive infinity rather than raising an error.
        GetDasmeFromBackwardEquations = 1 / Dasme

    End Function

    ''' <summary>
    ''' Returns 1700 times a six-term series in two shifted copies of Entropy/3.8. Its coefficients
    ''' are local, so it neither reads nor changes the shared backward-equation arrays.
    ''' </summary>
    Private Function GetH13Boundary(ByRef Entropy As Double) As Double
        ' Purpose: returns the boundary of regions 1 and 3
        ' uses local arrays CapIb(i), CapJb(i), and SmallNb(i) as constants for the equation
        ' Inputs:  Entropy
        ' Outputs: Enthalpy
        Dim I As Integer
        Dim TempValue As Double
        ' Upper bound 6 lets indices 1 to 6 be used directly. Index 0 of each array stays 0 and is
        ' never read.
        Dim CapIb As Integer() = New Integer(6) {}
        Dim CapJb As Integer() = New Integer(6) {}
        Dim SmallNb As Double() = New Double(6) {}

        If (EXE_Mode) Then On Error Resume Next

        CapIb(1) = 0 ' H13 array are the coefficients for this equation of REQUIREMENTS REGARDING THE IF-97
        CapIb(2) = 1
        CapIb(3) = 1
        CapIb(4) = 3
        CapIb(5) = 5
        CapIb(6) = 6

        ' The second-base exponents go as low as -12. As Entropy nears 3.2832, where Entropy/3.8 -
        ' 0.864 approaches 0, those terms grow without bound.
        CapJb(1) = 0
        CapJb(2) = -2
        CapJb(3) = 2
        CapJb(4) = -12
        CapJb(5) = -4
        CapJb(6) = -3

        ' Because CapIb(1) and CapJb(1) are both 0, the first term is just this constant: ^ with
        ' exponent 0 yields 1.
        SmallNb(1) = 0.913965547600543#
        SmallNb(2) = -0.0000430944856041991#
        SmallNb(3) = 60.3235694765419#
        SmallNb(4) = 1.17518273082168E-18#
        SmallNb(5) = 0.220000904781292#
        SmallNb(6) = -69.0815545851641#


        ' Example: at Entropy 3.8 the bases are 1 - 0.884 = 0.116 and 1 - 0.864 = 0.136. Each
        ' SmallNb(I) is multiplied by their powers before the total is scaled by 1700.
        TempValue = 0
        For I = 1 To 6
            TempValue = TempValue + SmallNb(I) * (Entropy / 3.8# - 0.884) ^ CapIb(I) * (Entropy / 3.8 - 0.864) ^ CapJb(I)
        Next I
        GetH13Boundary = 1700.0# * TempValue


    End Function

    ''' <summary>
    ''' Only region 3 with code 3 or 6 and subregion 4 or 5 loads a set. Any other combination,
    ''' including the default SubRegion of 0, returns with the count and arrays unchanged, still
    ''' holding the previous set. The Case keys match the caller's branches, so each sum reads the
    ''' set for its own subregion.
    ''' </summary>
    Private Sub SetDensityBackwardEquationConstantValues(ByRef CurrentRegion As Integer, ByRef Property_Renamed As Integer,
                                                      Optional ByRef SubRegion As Integer = 0)
        ' Purpose: sets NumBackwardEqConstantValues, CapI_bw(i), CapJ_bw(i), and SmallN_bw(i) as constants for the equation
        ' Inputs:  CurrentRegion, Property_Renamed (3 or 6 are allowed), and
        '          SubRegion number
        ' Outputs:
        '
        If (EXE_Mode) Then On Error Resume Next

        Select Case CurrentRegion
            Case 3
                Select Case Property_Renamed
                    Case 3
                        Select Case SubRegion
                            Case 4
                                NumBackwardEqConstantValues = 32
                                ' ReDim without Preserve replaces all three arrays with zeroed
                                ' ones of upper bound 32, so the count and the array bounds agree.
                                ' Entry k across the arrays is term k of the caller's series,
                                ' SmallN_bw(k)·a^CapI_bw(k)·b^CapJ_bw(k).
                                ReDim CapI_bw(NumBackwardEqConstantValues), CapJ_bw(NumBackwardEqConstantValues), SmallN_bw(NumBackwardEqConstantValues)
                                ' Pressure-base exponents run in nondecreasing order from -12 to
                                ' 8. Reordering changes only rounding, but each position must stay
                                ' aligned with CapJ_bw and SmallN_bw.
                                CapI_bw(1) = -12
                                CapI_bw(2) = -12
                                CapI_bw(3) = -12
                                CapI_bw(4) = -12
                                CapI_bw(5) = -10
                                CapI_bw(6) = -10
                                CapI_bw(7) = -10
                                CapI_bw(8) = -8
                                CapI_bw(9) = -8
                                CapI_bw(10) = -6
                                CapI_bw(11) = -6
                                CapI_bw(12) = -6
                                CapI_bw(13) = -4
                                CapI_bw(14) = -4
                                CapI_bw(15) = -3
                                CapI_bw(16) = -2
                                CapI_bw(17) = -2
                                CapI_bw(18) = -1
                                CapI_bw(19) = -1
                                CapI_bw(20) = -1
                                CapI_bw(21) = -1
                                CapI_bw(22) = 0
                                CapI_bw(23) = 0
                                CapI_bw(24) = 1
                                CapI_bw(25) = 1
                                CapI_bw(26) = 1
                                CapI_bw(27) = 2
                                CapI_bw(28) = 2
                                CapI_bw(29) = 3
                                CapI_bw(30) = 4
                                CapI_bw(31) = 5
                                CapI_bw(32) = 8

                                ' The second-base exponents here, and in every set this sub loads,
                                ' are 0 or greater. A second base of 0 therefore never divides by
                                ' zero; it only zeroes the terms with a positive exponent.
                                CapJ_bw(1) = 6
                                CapJ_bw(2) = 8
                                CapJ_bw(3) = 12
                                CapJ_bw(4) = 18
                                CapJ_bw(5) = 4
                                CapJ_bw(6) = 7
                                CapJ_bw(7) = 10
                                CapJ_bw(8) = 5
                                CapJ_bw(9) = 12
                                CapJ_bw(10) = 3
                                CapJ_bw(11) = 4
                                CapJ_bw(12) = 22
                                CapJ_bw(13) = 2
                                CapJ_bw(14) = 3
                                CapJ_bw(15) = 7
                                CapJ_bw(16) = 3
                                CapJ_bw(17) = 16
                                CapJ_bw(18) = 0
                                CapJ_bw(19) = 1
                                CapJ_bw(20) = 2
                                CapJ_bw(21) = 3
                                CapJ_bw(22) = 0
                                CapJ_bw(23) = 1
                                CapJ_bw(24) = 0
                                CapJ_bw(25) = 1
                                CapJ_bw(26) = 2
                                CapJ_bw(27) = 0
                                CapJ_bw(28) = 2
                                CapJ_bw(29) = 0
                                CapJ_bw(30) = 2
                                CapJ_bw(31) = 2
                                CapJ_bw(32) = 2

                                ' Coefficient magnitudes span from about 5e-4 to 3.7e6. One
                                ' mistyped digit in a large entry shifts the density a great deal.
                                SmallN_bw(1) = 0.00529944062966028#
                                SmallN_bw(2) = -0.170099690234461#
                                SmallN_bw(3) = 11.1323814312927#
                                SmallN_bw(4) = -2178.98123145125#
                                SmallN_bw(5) = -0.000506061827980875#
                                SmallN_bw(6) = 0.556495239685324#
                                SmallN_bw(7) = -9.43672726094016#
                                SmallN_bw(8) = -0.297856807561527#
                                SmallN_bw(9) = 93.9353943717186#
                                SmallN_bw(10) = 0.0192944939465981#
                                SmallN_bw(11) = 0.421740664704763#
                                SmallN_bw(12) = -3689141.2628233#
                                SmallN_bw(13) = -0.00737566847600639#
                                SmallN_bw(14) = -0.354753242424366#
                                SmallN_bw(15) = -1.99768169338727#
                                SmallN_bw(16) = 1.15456297059049#
                                SmallN_bw(17) = 5683.6687581596#
                                SmallN_bw(18) = 0.00808169540124668#
                                SmallN_bw(19) = 0.172416341519307#
                                SmallN_bw(20) = 1.04270175292927#
                                SmallN_bw(21) = -0.297691372792847#
                                SmallN_bw(22) = 0.560394465163593#
                                SmallN_bw(23) = 0.275234661176914#
                                SmallN_bw(24) = -0.148347894866012#
                                SmallN_bw(25) = -0.0651142513478515#
                                SmallN_bw(26) = -2.92468715386302#
                                SmallN_bw(27) = 0.0664876096952665#
                                SmallN_bw(28) = 3.52335014263844#
                                SmallN_bw(29) = -0.0146340792313332#
                                SmallN_bw(30) = -2.24503486668184#
                                SmallN_bw(31) = 1.10533464706142#
                                SmallN_bw(32) = -0.0408757344495612#


                            Case 5
                                ' Subregion 5 uses 30 terms, with the same ReDim reset to the new
                                ' bound.
                                NumBackwardEqConstantValues = 30
                                ReDim CapI_bw(NumBackwardEqConstantValues), CapJ_bw(NumBackwardEqConstantValues), SmallN_bw(NumBackwardEqConstantValues)
                                CapI_bw(1) = -12
                                CapI_bw(2) = -12
                                CapI_bw(3) = -8
                                CapI_bw(4) = -8
                                CapI_bw(5) = -8
                                CapI_bw(6) = -8
                                CapI_bw(7) = -8
                                CapI_bw(8) = -8
                                CapI_bw(9) = -6
                                CapI_bw(10) = -6
                                CapI_bw(11) = -6
                                CapI_bw(12) = -6
                                CapI_bw(13) = -6
                                CapI_bw(14) = -6
                                CapI_bw(15) = -4
                                CapI_bw(16) = -4
                                CapI_bw(17) = -4
                                CapI_bw(18) = -3
                                CapI_bw(19) = -3
                                CapI_bw(20) = -2
                                CapI_bw(21) = -2
                                CapI_bw(22) = -1
                                CapI_bw(23) = -1
                                CapI_bw(24) = -1
                                CapI_bw(25) = -1
                                CapI_bw(26) = 0
                                CapI_bw(27) = 1
                                CapI_bw(28) = 1
                                CapI_bw(29) = 2
                                CapI_bw(30) = 2

                                ' Exponents in this set run from 0 to 10.
                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 1
                                CapJ_bw(3) = 0
                                CapJ_bw(4) = 1
                                CapJ_bw(5) = 3
                                CapJ_bw(6) = 6
                                CapJ_bw(7) = 7
                                CapJ_bw(8) = 8
                                CapJ_bw(9) = 0
                                CapJ_bw(10) = 1
                                CapJ_bw(11) = 2
                                CapJ_bw(12) = 5
                                CapJ_bw(13) = 6
                                CapJ_bw(14) = 10
                                CapJ_bw(15) = 3
                                CapJ_bw(16) = 6
                                CapJ_bw(17) = 10
                                CapJ_bw(18) = 0
                                CapJ_bw(19) = 2
                                CapJ_bw(20) = 1
                                CapJ_bw(21) = 2
                                CapJ_bw(22) = 0
                                CapJ_bw(23) = 1
                                CapJ_bw(24) = 4
                                CapJ_bw(25) = 5
                                CapJ_bw(26) = 0
                                CapJ_bw(27) = 0
                                CapJ_bw(28) = 1
                                CapJ_bw(29) = 2
                                CapJ_bw(30) = 6

                                ' The smallest coefficients, of order 1e-9, sit on the most
                                ' negative pressure exponents, -12.
                                SmallN_bw(1) = -0.00000000225196934336318#
                                SmallN_bw(2) = 0.0000000140674363313486#
                                SmallN_bw(3) = 0.0000023378408528056#
                                SmallN_bw(4) = -0.0000331833715229001#
                                SmallN_bw(5) = 0.00107956778514318#
                                SmallN_bw(6) = -0.271382067378863#
                                SmallN_bw(7) = 1.07202262490333#
                                SmallN_bw(8) = -0.853821329075382#
                                SmallN_bw(9) = -0.0000215214194340526#
                                SmallN_bw(10) = 0.00076965608822273#
                                SmallN_bw(11) = -0.00431136580433864#
                                SmallN_bw(12) = 0.453342167309331#
                                SmallN_bw(13) = -0.507749535873652#
                                SmallN_bw(14) = -100.475154528389#
                                SmallN_bw(15) = -0.219201924648793#
                                SmallN_bw(16) = -3.21087965668917#
                                SmallN_bw(17) = 607.567815637771#
                                SmallN_bw(18) = 0.000557686450685932#
                                SmallN_bw(19) = 0.18749904002955#
                                SmallN_bw(20) = 0.00905368030448107#
                                SmallN_bw(21) = 0.285417173048685#
                                SmallN_bw(22) = 0.0329924030996098#
                                SmallN_bw(23) = 0.239897419685483#
                                SmallN_bw(24) = 4.82754995951394#
                                SmallN_bw(25) = -11.8035753702231#
                                SmallN_bw(26) = 0.169490044091791#
                                SmallN_bw(27) = -0.0179967222507787#
                                SmallN_bw(28) = 0.0371810116332674#
                                SmallN_bw(29) = -0.0536288335065096#
                                SmallN_bw(30) = 1.6069710109252#
                        End Select
                    ' Code-6 sets are filled the same way: 28 terms for subregion 4 and 31 for
                    ' subregion 5.
                    Case 6
                        Select Case SubRegion
                            Case 4
                                NumBackwardEqConstantValues = 28
                                ReDim CapI_bw(NumBackwardEqConstantValues), CapJ_bw(NumBackwardEqConstantValues), SmallN_bw(NumBackwardEqConstantValues)
                                CapI_bw(1) = -12
                                CapI_bw(2) = -12
                                CapI_bw(3) = -12
                                CapI_bw(4) = -10
                                CapI_bw(5) = -10
                                CapI_bw(6) = -10
                                CapI_bw(7) = -10
                                CapI_bw(8) = -8
                                CapI_bw(9) = -8
                                CapI_bw(10) = -8
                                CapI_bw(11) = -8
                                CapI_bw(12) = -6
                                CapI_bw(13) = -5
                                CapI_bw(14) = -4
                                CapI_bw(15) = -3
                                CapI_bw(16) = -3
                                CapI_bw(17) = -2
                                CapI_bw(18) = -2
                                CapI_bw(19) = -1
                                CapI_bw(20) = -1
                                CapI_bw(21) = 0
                                CapI_bw(22) = 0
                                CapI_bw(23) = 0
                                CapI_bw(24) = 1
                                CapI_bw(25) = 2
                                CapI_bw(26) = 4
                                CapI_bw(27) = 5
                                CapI_bw(28) = 6

                                ' This set reaches 28 for CapJ_bw, the highest second-base
                                ' exponent in any set this sub loads.
                                CapJ_bw(1) = 10
                                CapJ_bw(2) = 12
                                CapJ_bw(3) = 14
                                CapJ_bw(4) = 4
                                CapJ_bw(5) = 8
                                CapJ_bw(6) = 10
                                CapJ_bw(7) = 20
                                CapJ_bw(8) = 5
                                CapJ_bw(9) = 6
                                CapJ_bw(10) = 14
                                CapJ_bw(11) = 16
                                CapJ_bw(12) = 28
                                CapJ_bw(13) = 1
                                CapJ_bw(14) = 5
                                CapJ_bw(15) = 2
                                CapJ_bw(16) = 4
                                CapJ_bw(17) = 3
                                CapJ_bw(18) = 8
                                CapJ_bw(19) = 1
                                CapJ_bw(20) = 2
                                CapJ_bw(21) = 0
                                CapJ_bw(22) = 1
                                CapJ_bw(23) = 3
                                CapJ_bw(24) = 0
                                CapJ_bw(25) = 0
                                CapJ_bw(26) = 2
                                CapJ_bw(27) = 2
                                CapJ_bw(28) = 0

                                ' Coefficient 12, about 1.7e12, pairs with CapI_bw -6 and CapJ_bw
                                ' 28.
                                SmallN_bw(1) = 79.5544074093975#
                                SmallN_bw(2) = -2382.6124298459#
                                SmallN_bw(3) = 17681.3100617787#
                                SmallN_bw(4) = -0.00110524727080379#
                                SmallN_bw(5) = -15.3213833655326#
                                SmallN_bw(6) = 297.544599376982#
                                SmallN_bw(7) = -35031520.6871242#
                                SmallN_bw(8) = 0.277513761062119#
                                SmallN_bw(9) = -0.523964271036888#
                                SmallN_bw(10) = -148011.182995403#
                                SmallN_bw(11) = 1600148.99374266#
                                SmallN_bw(12) = 1708023226634.27#
                                SmallN_bw(13) = 0.000246866996006494#
                                SmallN_bw(14) = 1.6532608479798#
                                SmallN_bw(15) = -0.118008384666987#
                                SmallN_bw(16) = 2.537986423559#
                                SmallN_bw(17) = 0.965127704669424#
                                SmallN_bw(18) = -28.2172420532826#
                                SmallN_bw(19) = 0.203224612353823#
                                SmallN_bw(20) = 1.10648186063513#
                                SmallN_bw(21) = 0.52612794845128#
                                SmallN_bw(22) = 0.277000018736321#
                                SmallN_bw(23) = 1.08153340501132#
                                SmallN_bw(24) = -0.0744127885357893#
                                SmallN_bw(25) = 0.0164094443541384#
                                SmallN_bw(26) = -0.0680468275301065#
                                SmallN_bw(27) = 0.025798857610164#
                                SmallN_bw(28) = -0.000145749861944416#

                            Case 5
                                NumBackwardEqConstantValues = 31
                                ReDim CapI_bw(NumBackwardEqConstantValues), CapJ_bw(NumBackwardEqConstantValues), SmallN_bw(NumBackwardEqConstantValues)
                                CapI_bw(1) = -12
                                CapI_bw(2) = -12
                                CapI_bw(3) = -12
                                CapI_bw(4) = -12
                                CapI_bw(5) = -12
                                CapI_bw(6) = -12
                                CapI_bw(7) = -10
                                CapI_bw(8) = -10
                                CapI_bw(9) = -10
                                CapI_bw(10) = -10
                                CapI_bw(11) = -8
                                CapI_bw(12) = -5
                                CapI_bw(13) = -5
                                CapI_bw(14) = -5
                                CapI_bw(15) = -4
                                CapI_bw(16) = -4
                                CapI_bw(17) = -4
                                CapI_bw(18) = -4
                                CapI_bw(19) = -3
                                CapI_bw(20) = -2
                                CapI_bw(21) = -2
                                CapI_bw(22) = -2
                                CapI_bw(23) = -2
                                CapI_bw(24) = -2
                                CapI_bw(25) = -2
                                CapI_bw(26) = 0
                                CapI_bw(27) = 0
                                CapI_bw(28) = 0
                                CapI_bw(29) = 1
                                CapI_bw(30) = 1
                                CapI_bw(31) = 2

                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 1
                                CapJ_bw(3) = 2
                                CapJ_bw(4) = 3
                                CapJ_bw(5) = 5
                                CapJ_bw(6) = 6
                                CapJ_bw(7) = 0
                                CapJ_bw(8) = 1
                                CapJ_bw(9) = 2
                                CapJ_bw(10) = 4
                                CapJ_bw(11) = 0
                                CapJ_bw(12) = 1
                                CapJ_bw(13) = 2
                                CapJ_bw(14) = 3
                                CapJ_bw(15) = 0
                                CapJ_bw(16) = 1
                                CapJ_bw(17) = 2
                                CapJ_bw(18) = 3
                                CapJ_bw(19) = 1
                                CapJ_bw(20) = 0
                                CapJ_bw(21) = 1
                                CapJ_bw(22) = 2
                                CapJ_bw(23) = 3
                                CapJ_bw(24) = 4
                                CapJ_bw(25) = 12
                                CapJ_bw(26) = 0
                                CapJ_bw(27) = 1
                                CapJ_bw(28) = 2
                                CapJ_bw(29) = 0
                                CapJ_bw(30) = 2
                                CapJ_bw(31) = 2

                                ' Term 25 has the largest coefficient here, about -1.16e6, with
                                ' CapJ_bw 12.
                                SmallN_bw(1) = 0.0000591599780322238#
                                SmallN_bw(2) = -0.00185465997137856#
                                SmallN_bw(3) = 0.0104190510480013#
                                SmallN_bw(4) = 0.0059864730203859#
                                SmallN_bw(5) = -0.771391189901699#
                                SmallN_bw(6) = 1.72549765557036#
                                SmallN_bw(7) = -0.000467076079846526#
                                SmallN_bw(8) = 0.0134533823384439#
                                SmallN_bw(9) = -0.0808094336805495#
                                SmallN_bw(10) = 0.508139374365767#
                                SmallN_bw(11) = 0.00128584643361683#
                                SmallN_bw(12) = -1.63899353915435#
                                SmallN_bw(13) = 5.86938199318063#
                                SmallN_bw(14) = -2.92466667918613#
                                SmallN_bw(15) = -0.00614076301499537#
                                SmallN_bw(16) = 5.76199014049172#
                                SmallN_bw(17) = -12.1613320606788#
                                SmallN_bw(18) = 1.67637540957944#
                                SmallN_bw(19) = -7.44135838773463#
                                SmallN_bw(20) = 0.0378168091437659#
                                SmallN_bw(21) = 4.01432203027688#
                                SmallN_bw(22) = 16.0279837479185#
                                SmallN_bw(23) = 3.17848779347728#
                                SmallN_bw(24) = -3.58362310304853#
                                SmallN_bw(25) = -1159952.60446827#
                                SmallN_bw(26) = 0.199256573577909#
                                SmallN_bw(27) = -0.122270624794624#
                                SmallN_bw(28) = -19.1449143716586#
                                SmallN_bw(29) = -0.0150448002905284#
                                SmallN_bw(30) = 14.6407900162154#
                                SmallN_bw(31) = -3.2747778718823#

                        End Select
                End Select
        End Select


    End Sub

    ''' <summary>
    ''' Region 1 loads its coefficients without a subregion lookup, while regions 2 and 3 branch on
    ''' the subregion from GetSubRegion97. Unlike the density function, the scaled sum is returned
    ''' directly. An unmatched code, region or subregion therefore returns 0, not infinity.
    ''' </summary>
    Private Function GetTasmeFromBackwardEquations(ByRef Pressure As Double, ByRef Property2 As Integer, ByRef Property2Value As Double, ByRef Region As Integer) As Double
        ' Purpose: returns the temperature from the backward equations
        ' sets CapI and CapJ for the properties in sub SetTemperatureBackwardEquationConstantValues, don't remove that call
        ' Inputs:  Pressure in bar, Property2, Property2Value, Region
        ' Outputs: Temperature Tasme


        Dim Tasme As Double
        ' Remains 0 for region 1, where no lookup happens, and that 0 is what the region-1 fill
        ' receives.
        Dim SubRegion As Integer
        Dim I As Integer


        ' Same error-resume behaviour as in the density function.
        If (EXE_Mode) Then On Error Resume Next

        Select Case Property2
            Case 3
                Select Case Region
                    Case 1
                        ' The loop bound and the arrays come from this call, so it must run first.
                        ' Any later fill, for temperature or density, replaces them.
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Tasme = 0#
                        For I = 1 To NumBackwardEqConstantValues
                            ' Example: Pressure 10 and Property2Value 500 give bases 10 and
                            ' 500/2500 + 1 = 1.2. Dividing by 1 and multiplying by 1 change
                            ' nothing, so the plain sum is the temperature.
                            Tasme = Tasme + SmallN_bw(I) * (Pressure / 1) ^ CapI_bw(I) * (Property2Value / 2500 + 1) ^ CapJ_bw(I)
                        Next I
                        Tasme = 1 * Tasme


                    Case 2
                        ' Region 2 has branches for subregions 1 to 3. Any other value skips them
                        ' all and leaves Tasme at 0.
                        SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value) 'find out the subregion within which the point lies
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Select Case SubRegion
                            Case 1 ' subregion b2a
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: Property2Value 5000 gives a second base of 2.5 -
                                    ' 2.1 = 0.4. The pressure base is Pressure itself.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 1) ^ CapI_bw(I) * (Property2Value / 2000 - 2.1) ^ CapJ_bw(I)
                                Next I
                                Tasme = 1 * Tasme

                            Case 2  ' subregion b2b
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Pressure is shifted down by 2, so at Pressure 2 the base is
                                    ' 0 and any negative CapI_bw entry would make that term
                                    ' infinite. Property2Value 5000 gives a second base of -0.1.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 1 - 2) ^ CapI_bw(I) * (Property2Value / 2000 - 2.6) ^ CapJ_bw(I)
                                Next I
                                Tasme = 1 * Tasme

                            Case 3 ' subregion b2c
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Pressure is shifted up by 25. Example: Property2Value 4000
                                    ' gives a second base of 0.2.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 1 + 25) ^ CapI_bw(I) * (Property2Value / 2000 - 1.8) ^ CapJ_bw(I)
                                Next I
                                Tasme = 1 * Tasme
                        End Select

                    ' Region 3 uses subregions 4 and 5 like the density function, with pressure
                    ' divided by 100 and the sum scaled by 760 or 860.
                    Case 3
                        SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value) 'find out the subregion within which the point lies
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Select Case SubRegion
                            Case 4 ' subregion c3b
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: Pressure 500 and Property2Value 2300 give bases
                                    ' 5.24 and 1 - 0.615 = 0.385.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 100 + 0.24) ^ CapI_bw(I) * (Property2Value / 2300 - 0.615) ^ CapJ_bw(I)
                                Next I
                                Tasme = 760 * Tasme


                            Case 5 ' subregion c3a
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 100 + 0.298) ^ CapI_bw(I) * (Property2Value / 2800 - 0.72) ^ CapJ_bw(I)
                                Next I
                                ' The second base matches the density function's code-3 subregion
                                ' 5 branch. The pressure shift is 0.298 there instead of 0.0661,
                                ' and the sum is multiplied by 860 rather than inverted.
                                Tasme = 860 * Tasme
                        End Select
                End Select

            Case 6
                Select Case Region
                    Case 1
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Tasme = 0#
                        For I = 1 To NumBackwardEqConstantValues
                            ' Property2Value is used unscaled and shifted up by 2, so a value of 1
                            ' gives a second base of 3.
                            Tasme = Tasme + SmallN_bw(I) * (Pressure / 1) ^ CapI_bw(I) * (Property2Value / 1 + 2) ^ CapJ_bw(I)
                        Next I
                        Tasme = 1 * Tasme


                    Case 2
                        SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value) 'find out the subregion within which the point lies
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Select Case SubRegion
                            Case 1 ' subregion b2a
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' This is the only branch that reads CapIreal_bw instead of
                                    ' CapI_bw for the pressure exponent. Example: Property2Value 6
                                    ' gives a second base of 3 - 2 = 1.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 1) ^ CapIreal_bw(I) * (Property2Value / 2 - 2) ^ CapJ_bw(I)
                                Next I
                                Tasme = 1 * Tasme

                            Case 2  ' subregion b2b
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: Property2Value 0.7853 gives a second base of P5max
                                    ' - 1.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 1) ^ CapI_bw(I) * (P5max - Property2Value / SStar2_BWPS2b) ^ CapJ_bw(I)
                                Next I
                                Tasme = 1 * Tasme

                            Case 3 ' subregion b2c
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: Property2Value 2.9251 gives a second base of 2 - 1
                                    ' = 1. The base falls to 0 as Property2Value approaches
                                    ' 5.8502.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 1) ^ CapI_bw(I) * (2 - Property2Value / SStar2_BWPS2c) ^ CapJ_bw(I)
                                Next I
                                Tasme = 1 * Tasme
                        End Select

                    Case 3
                        SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value) 'find out the subregion within which the point lies
                        Call SetTemperatureBackwardEquationConstantValues(Region, Property2, SubRegion)
                        Select Case SubRegion
                            Case 4 ' subregion c3b
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' Example: Pressure 500 and Property2Value 4.4 give bases 5.24
                                    ' and 1 - 0.703 = 0.297.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 100 + 0.24) ^ CapI_bw(I) * (Property2Value / 4.4 - 0.703) ^ CapJ_bw(I)
                                Next I
                                Tasme = 760 * Tasme

                            Case 5 ' subregion c3a
                                Tasme = 0#
                                For I = 1 To NumBackwardEqConstantValues
                                    ' The pressure shift here is 0.76, not the 0.298 of the code-3
                                    ' subregion 5 branch. Example: Pressure 500 and Property2Value
                                    ' 5.3 give bases 5.76 and 0.182.
                                    Tasme = Tasme + SmallN_bw(I) * (Pressure / 100 + 0.76) ^ CapI_bw(I) * (Property2Value / 5.3 - 0.818) ^ CapJ_bw(I)
                                Next I
                                Tasme = 860 * Tasme
                        End Select
                End Select

        End Select

        ' Tasme is still 0 if no branch matched. With EXE_Mode set, it may also be a sum missing
        ' any term whose statement raised an error.
        GetTasmeFromBackwardEquations = Tasme

    End Function


End Module
