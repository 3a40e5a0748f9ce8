' Holds the coefficient tables and small evaluators that the module's property routines draw on.
' GetHffromS and GetHgfromS pick a coefficient set by the range of the entropy argument and sum
' terms N·x^I·y^J. On out-of-range input they set the shared ErrorFlag and ErrorNumber and return
' 0. IterateToGetPasme moves a pressure in place until GetASME97PropertyResults reproduces a
' requested value. SetRegionInterpValues fills the module-level CapI, CapJ, SmallN, CapJIdeal and
' SmallNIdeal arrays for one region and caches which region is loaded, so any sum over those
' arrays needs a prior call with the matching region.
Option Strict Off
Option Explicit On

Partial Module ASME97Steam_Mod

    Private Const SStar2_BWHS2c As Double = 5.9

    ''' <summary>
    ''' Property selectors passed around as integers (for example as UserPropType). Enum members may
    ''' share a value, and propertyInputMax does: it equals propertySaturatedVapor, so comparisons
    ''' against it treat codes 1 through 10 as one contiguous block.
    ''' </summary>
    Private Enum propertyEnum
        propertyPressure = 1
        propertyTemperature = 2
        propertyEnthalpy = 3
        propertyDensity = 4
        propertySpecificVolume = 5
        propertyEntropy = 6
        propertyInternalEnergy = 7
        propertyQuality = 8
        propertySaturatedLiquid = 9
        propertySaturatedVapor = 10
        propertyInputMax = 10
        propertyPhase = 11
        propertyThermalConductivity = 12
        propertyViscosity = 13
        propertyCp = 14
        propertyCv = 15
        propertySonicVelocity = 16
        propertyGamma = 17
        propertyBulkModulus = 18
        propertyMax = 17
    End Enum

    ''' <summary>
    ''' Sequential codes 1 to 5 for subregions; only the numeric values matter to callers comparing
    ''' integers.
    ''' </summary>
    Private Enum region2subregionNumber
        subregion2a = 1
        subregion2b = 2
        subregion2c = 3
        subregion3a = 4
        subregion3b = 5
    End Enum

    ''' <summary>
    ''' Evaluates one of two fitted double sums chosen by Entropy and multiplies the sum by 1700.
    ''' Entropy is passed ByRef but only read.
    ''' </summary>
    Private Function GetHffromS(ByRef Entropy As Double) As Double
        ' When EXE_Mode is set, a runtime error such as an overflow in a power term skips to the
        ' next statement instead of raising, so the function still returns whatever PropertyIofS
        ' holds; otherwise errors go to the caller.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        Dim J() As Integer
        Dim I() As Integer
        Dim N() As Double
        Dim K As Integer
        Dim PropertyIofS As Double
        Dim numTermsToSum As Integer

        ' Preset so the out-of-range path returns 0 rather than a partial sum.
        PropertyIofS = 0

        ' First band, inclusive at both ends; 3.77828134 itself is handled here and the second
        ' band starts strictly above it, so the two bands do not overlap.
        If Entropy >= -1.545495919 And Entropy <= 3.77828134 Then

            numTermsToSum = 27
            ' ReDim to numTermsToSum gives indices 0 to numTermsToSum; index 0 stays unused and
            ' every loop runs from 1, so the three arrays must stay the same length and be filled
            ' term by term in step.
            ReDim I(numTermsToSum)
            ReDim J(numTermsToSum)
            ReDim N(numTermsToSum)
            ' I(K), J(K) and N(K) for the same K form one term; reordering one array without the
            ' others changes the result.
            I(1) = 0
            I(2) = 0
            I(3) = 1
            I(4) = 1
            I(5) = 2
            I(6) = 2
            I(7) = 3
            I(8) = 3
            I(9) = 4
            I(10) = 4
            I(11) = 4
            I(12) = 5
            I(13) = 5
            I(14) = 7
            I(15) = 8
            I(16) = 12
            I(17) = 12
            I(18) = 14
            I(19) = 14
            I(20) = 16
            I(21) = 20
            I(22) = 20
            I(23) = 22
            I(24) = 24
            I(25) = 28
            I(26) = 32
            I(27) = 32

            J(1) = 14
            J(2) = 36
            J(3) = 3
            J(4) = 16
            J(5) = 0
            J(6) = 5
            J(7) = 4
            J(8) = 36
            J(9) = 4
            J(10) = 16
            J(11) = 24
            J(12) = 18
            J(13) = 24
            J(14) = 1
            J(15) = 4
            J(16) = 2
            J(17) = 4
            J(18) = 1
            J(19) = 22
            J(20) = 10
            J(21) = 12
            J(22) = 28
            J(23) = 8
            J(24) = 3
            J(25) = 0
            J(26) = 6
            J(27) = 8
            N(1) = 0.332171191705237
            N(2) = 0.000611217706323496
            N(3) = -8.82092478906822
            N(4) = -0.45562819254325
            N(5) = -0.0000263483840850452
            N(6) = -22.3949661148062
            N(7) = -4.28398660164013
            N(8) = -0.616679338856916
            N(9) = -14.682303110404
            N(10) = 284.523138727299
            N(11) = -113.398503195444
            N(12) = 1156.71380760859
            N(13) = 395.551267359325
            N(14) = -1.54891257229285
            N(15) = 19.4486637751291
            N(16) = -3.57915139457043
            N(17) = -3.35369414148819
            N(18) = -0.66442679633246
            N(19) = 32332.1885383934
            N(20) = 3317.66744667084
            N(21) = -22350.1257931087
            N(22) = 5739538.75852936
            N(23) = 173.226193407919
            N(24) = -0.0363968822121321
            N(25) = 0.000000834596332878346
            N(26) = 5.03611916682674
            N(27) = 65.5444787064505

            PropertyIofS = 0

            ' Both bases depend only on Entropy. Worked case: at Entropy = 0 the bases are -1.09
            ' and 0.0000366, so any term with J(K) > 0 is vanishingly small. Only K = 5 and K =
            ' 25, where J is 0, contribute noticeably: N(5)·1.09^2 plus N(25)·1.09^28.
            For K = 1 To numTermsToSum
                PropertyIofS = PropertyIofS + N(K) * (Entropy / 3.8 - 1.09) ^ I(K) * (Entropy / 3.8 + 0.0000366) ^ J(K)
            Next

            ' The fitted sum is dimensionless, and this fixed factor sets the scale of the
            ' returned value.
            PropertyIofS = PropertyIofS * 1700
        Else
            ' Second band, open at its low end and closed at SC, a module-level bound that must
            ' exceed 3.77828134 for this branch to be reachable.
            If Entropy > 3.77828134 And Entropy <= SC Then
                ' Same structure as the first band, with its own 19 terms, but the bases inside
                ' the loop are identical, so only the coefficient tables differ between the bands.
                numTermsToSum = 19
                ReDim I(numTermsToSum)
                ReDim J(numTermsToSum)
                ReDim N(numTermsToSum)
                I(1) = 0
                I(2) = 0
                I(3) = 0
                I(4) = 0
                I(5) = 2
                I(6) = 3
                I(7) = 4
                I(8) = 4
                I(9) = 5
                I(10) = 5
                I(11) = 6
                I(12) = 7
                I(13) = 7
                I(14) = 7
                I(15) = 10
                I(16) = 10
                I(17) = 10
                I(18) = 32
                I(19) = 32

                J(1) = 1
                J(2) = 4
                J(3) = 10
                J(4) = 16
                J(5) = 1
                J(6) = 36
                J(7) = 3
                J(8) = 16
                J(9) = 20
                J(10) = 36
                J(11) = 4
                J(12) = 2
                J(13) = 28
                J(14) = 32
                J(15) = 14
                J(16) = 32
                J(17) = 36
                J(18) = 0
                J(19) = 6

                N(1) = 0.822673364673336
                N(2) = 0.181977213534479
                N(3) = -0.0112000260313624
                N(4) = -0.000746778287048033
                N(5) = -0.179046263257381
                N(6) = 0.0424220110836657
                N(7) = -0.341355823438768
                N(8) = -2.09881740853565
                N(9) = -8.22477343323596
                N(10) = -4.99684082076008
                N(11) = 0.191413958471069
                N(12) = 0.0581062241093136
                N(13) = -1655.05498701029
                N(14) = 1588.70443421201
                N(15) = -85.0623535172818
                N(16) = -31771.4386511207
                N(17) = -94589.0406632871
                N(18) = -0.0000013927384708869
                N(19) = 0.63105253224098

                PropertyIofS = 0

                ' Worked case: at Entropy = 3.8 the bases are 3.8/3.8 - 1.09 = -0.09 and
                ' 1.0000366, so high I(K) powers shrink quickly while the J(K) powers stay near 1.
                For K = 1 To numTermsToSum
                    PropertyIofS = PropertyIofS + N(K) * (Entropy / 3.8 - 1.09) ^ I(K) * (Entropy / 3.8 + 0.0000366) ^ J(K)
                Next

                ' Uses the same 1700 factor as the first band, so results from the two bands are
                ' on the same scale at their common boundary.
                PropertyIofS = PropertyIofS * 1700

            Else
                ' Entropy below -1.545495919 or above SC lands here. The error is reported only
                ' through these shared variables, and the function still returns 0, so callers
                ' must test ErrorFlag rather than the return value.
                ErrorFlag = 1
                ErrorNumber = 9270
            End If
        End If

        GetHffromS = PropertyIofS

    End Function

    ''' <summary>
    ''' Evaluates one of two fitted sums chosen by Entropy. The two bands combine the sum
    ''' differently: one takes an exponential of the sum, the other a fourth power.
    ''' </summary>
    Private Function GetHgfromS(ByRef Entropy As Double) As Double
        ' Same error mode as GetHffromS: with EXE_Mode set, failures inside the power terms or
        ' Math.Exp fall through to the next statement.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        Dim J() As Integer
        Dim I() As Integer
        Dim N() As Double
        Dim K As Integer
        Dim PropertyIofS As Double
        Dim numTermsToSum As Integer

        ' Upper band, inclusive at both ends; exactly 5.85 is taken here because the lower band
        ' below is open at 5.85.
        If Entropy >= 5.85 And Entropy <= 9.155759395 Then

            ' PropertyIofS is not reset before this point, but a local Double starts at 0 on each
            ' call, so the error path below still returns 0.
            numTermsToSum = 30
            ReDim I(numTermsToSum)
            ReDim J(numTermsToSum)
            ReDim N(numTermsToSum)

            I(1) = 1
            I(2) = 1
            I(3) = 2
            I(4) = 2
            I(5) = 4
            I(6) = 4
            I(7) = 7
            I(8) = 8
            I(9) = 8
            I(10) = 10
            I(11) = 12
            I(12) = 12
            I(13) = 18
            I(14) = 20
            I(15) = 24
            I(16) = 28
            I(17) = 28
            I(18) = 28
            I(19) = 28
            I(20) = 28
            I(21) = 32
            I(22) = 32
            I(23) = 32
            I(24) = 32
            I(25) = 32
            I(26) = 36
            I(27) = 36
            I(28) = 36
            I(29) = 36
            I(30) = 36

            J(1) = 8
            J(2) = 24
            J(3) = 4
            J(4) = 32
            J(5) = 1
            J(6) = 2
            J(7) = 7
            J(8) = 5
            J(9) = 12
            J(10) = 1
            J(11) = 0
            J(12) = 7
            J(13) = 10
            J(14) = 12
            J(15) = 32
            J(16) = 8
            J(17) = 12
            J(18) = 20
            J(19) = 22
            J(20) = 24
            J(21) = 2
            J(22) = 7
            J(23) = 12
            J(24) = 14
            J(25) = 24
            J(26) = 10
            J(27) = 12
            J(28) = 20
            J(29) = 22
            J(30) = 28

            N(1) = -524.581170928788
            N(2) = -9269472.18142218
            N(3) = -237.385107491666
            N(4) = 21077015581.2776
            N(5) = -23.9494562010986
            N(6) = 221.802480294294
            N(7) = -5104725.33393438
            N(8) = 1249813.96109147
            N(9) = 2000084369.96201
            N(10) = -815.158509791035
            N(11) = -157.612685637523
            N(12) = -11420042233.2791
            N(13) = 6.62364680776872E+15
            N(14) = -2.27622818296144E+18
            N(15) = -1.71048081348406E+31
            N(16) = 6.60788766938091E+15
            N(17) = 1.66320055886021E+22
            N(18) = -2.18003784381501E+29
            N(19) = -7.87276140295618E+29
            N(20) = 1.51062329700346E+31
            N(21) = 7957321.70300541
            N(22) = 1.31957647355347E+15
            N(23) = -3.2509706829914E+23
            N(24) = -4.18600611419248E+25
            N(25) = 2.97478906557467E+34
            N(26) = -9.53588761745473E+19
            N(27) = 1.66957699620939E+24
            N(28) = -1.75407764869978E+32
            N(29) = 3.47581490626396E+34
            N(30) = -7.10971318427851E+38

            PropertyIofS = 0

            For K = 1 To numTermsToSum
                ' The first base uses 1/Entropy and the second is linear. Worked case: at Entropy
                ' = 5.85 the bases are 5.21/5.85 - 0.513 ≈ 0.3776 and 5.85/9.2 - 0.524 ≈ 0.1119.
                ' Raised to powers up to 36, these keep the very large N(K) values in a usable
                ' range.
                PropertyIofS = PropertyIofS + N(K) * (5.21 / Entropy - 0.513) ^ I(K) * (Entropy / 9.2 - 0.524) ^ J(K)
            Next

            ' The sum is an exponent here, so the result is always positive for in-range input and
            ' scaled by 2800.
            PropertyIofS = Math.Exp(PropertyIofS) * 2800

        Else
            ' Lower band from SC inclusive up to 5.85 exclusive. It depends on SC lying below
            ' 5.85; input below SC or above 9.155759395 reaches the error branch.
            If Entropy >= SC And Entropy < 5.85 Then
                numTermsToSum = 16
                ReDim I(numTermsToSum)
                ReDim J(numTermsToSum)
                ReDim N(numTermsToSum)
                I(1) = 0
                I(2) = 0
                I(3) = 0
                I(4) = 1
                I(5) = 1
                I(6) = 5
                I(7) = 6
                I(8) = 7
                I(9) = 8
                I(10) = 8
                I(11) = 12
                I(12) = 16
                I(13) = 22
                I(14) = 22
                I(15) = 24
                I(16) = 36

                J(1) = 0
                J(2) = 3
                J(3) = 4
                J(4) = 0
                J(5) = 12
                J(6) = 36
                J(7) = 12
                J(8) = 16
                J(9) = 2
                J(10) = 20
                J(11) = 32
                J(12) = 36
                J(13) = 2
                J(14) = 32
                J(15) = 7
                J(16) = 20

                N(1) = 1.04351280732769
                N(2) = -2.27807912708513
                N(3) = 1.80535256723202
                N(4) = 0.420440834792042
                N(5) = -105721.24483466
                N(6) = 4.36911607493884E+24
                N(7) = -328032702839.753
                N(8) = -6.7868676080427E+15
                N(9) = 7439.57464645363
                N(10) = -3.56896445355761E+19
                N(11) = 1.67590585186801E+31
                N(12) = -3.55028625419105E+37
                N(13) = 396611982166.538
                N(14) = -4.14716268484468E+40
                N(15) = 3.59080103867382E+18
                N(16) = -1.16994334851995E+40

                PropertyIofS = 0

                For K = 1 To numTermsToSum
                    ' Both bases divide Entropy by 5.9 and differ only in their offsets. Worked
                    ' case: near Entropy = 5.85 they are about 0.99153 - 1.02 = -0.0285 and
                    ' 0.99153 - 0.726 = 0.2655.
                    PropertyIofS = PropertyIofS + N(K) * (Entropy / 5.9 - 1.02) ^ I(K) * (Entropy / 5.9 - 0.726) ^ J(K)
                Next

                ' Raising the sum to the fourth power keeps this band's result non-negative, even
                ' where the sum itself is negative, before the same 2800 scaling as the upper
                ' band.
                PropertyIofS = 2800 * PropertyIofS ^ 4

            Else
                ' Out-of-range entropy is reported the same way as in GetHffromS, with a return
                ' value of 0.
                ErrorFlag = 1
                ErrorNumber = 9270
            End If
        End If

        GetHgfromS = PropertyIofS

    End Function

    ''' <summary>
    ''' Solves for Pasme in place so that GetASME97PropertyResults, called with UserPropType and the
    ''' fixed Tasme and Dasme, matches PropInASMEUnits. The caller's Pasme is the starting guess and
    ''' is overwritten with the final estimate. No convergence flag is returned.
    ''' </summary>
    Private Sub IterateToGetPasme(ByRef UserPropType As Integer, ByRef PropInASMEUnits As Double, ByRef stateSaturation As Integer, ByRef Region As Integer, _
      ByRef Pasme As Double, ByRef Tasme As Double, ByRef Dasme As Double)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        Dim PropertyGivenP As Double
        Dim PropertyForDifP As Double
        Dim DifP As Double
        Dim PropertyForGivenP As Double
        Dim IterationCount As Integer

        ' Counts Newton updates, not property evaluations; each pass makes two calls to
        ' GetASME97PropertyResults.
        IterationCount = 0

        Do
            ' Evaluates the property at the current pressure guess. The trailing 0 is passed
            ' unchanged on every call in this loop.
            PropertyForGivenP = GetASME97PropertyResults(UserPropType, stateSaturation, Region, Pasme, Tasme, Dasme, 0)

            ' The stopping test is relative to the target, so the tolerance scales with its
            ' magnitude, for example ±0.0001 when the target is 100.
            If Math.Abs((PropertyForGivenP - PropInASMEUnits) / PropInASMEUnits) < 0.000001 Then
                Exit Do
            End If

            IterationCount = IterationCount + 1

            ' The perturbation is proportional, 0.5% of the current pressure, so it scales with
            ' Pasme; a Pasme of 0 would make both points equal.
            PropertyGivenP = 1.005 * Pasme

            PropertyForDifP = GetASME97PropertyResults(UserPropType, stateSaturation, Region, PropertyGivenP, Tasme, Dasme, 0)

            ' Forward-difference slope. Worked case: f(10) = 100 and f(10.05) = 101 give (100 -
            ' 101)/(10 - 10.05) = 20. With a target of 103 the update below moves Pasme to 10 +
            ' 3/20 = 10.15.
            DifP = (PropertyForGivenP - PropertyForDifP) / (Pasme - PropertyGivenP)

            ' Guards the Newton division; a flat response would otherwise divide by zero.
            If DifP <> 0 Then
                Pasme = Pasme + (PropInASMEUnits - PropertyForGivenP) / DifP
            Else
                ' With no slope information, the guess is nudged up 1% so the next pass samples a
                ' different pressure.
                Pasme = 1.01 * Pasme
            End If
        Loop While IterationCount < 100

    End Sub

    ''' <summary>
    ''' Loads the fitted coefficient tables for one region into module-level arrays shared by the
    ''' module's property sums. SubRegion does not affect which tables are loaded.
    ''' </summary>
    Private Sub SetRegionInterpValues(ByRef CurrentRegion As Integer, Optional ByRef SubRegion As Integer = 0)
        ' Cache check: reloading is skipped when the requested region is already loaded. It relies
        ' on nothing else rewriting CapI, CapJ, SmallN or the ideal arrays without also changing
        ' CurrentInterpValRegion.
        If CurrentInterpValRegion = CurrentRegion Then
            Exit Sub
        End If

        ' Each case resizes and refills only the arrays it lists; arrays not touched in a case
        ' keep the contents left by the previous region. CurrentRegion is compared against the
        ' module's region constants, and an unmatched value loads nothing.
        Select Case CurrentRegion
            Case RegionOne

                ' NumInterpValues is the loop bound that consumers use for CapI, CapJ and SmallN,
                ' so it must be set before the ReDim and match the number of entries filled.
                NumInterpValues = 34
                ' ReDim without Preserve discards the previous region's entries; slot 0 is left
                ' unused, matching the 1-based loops.
                ReDim CapI(NumInterpValues)
                ReDim CapJ(NumInterpValues)
                ReDim SmallN(NumInterpValues)
                CapI(1) = 0
                CapI(2) = 0
                CapI(3) = 0
                CapI(4) = 0
                CapI(5) = 0
                CapI(6) = 0
                CapI(7) = 0
                CapI(8) = 0
                CapI(9) = 1
                CapI(10) = 1
                CapI(11) = 1
                CapI(12) = 1
                CapI(13) = 1
                CapI(14) = 1
                CapI(15) = 2
                CapI(16) = 2
                CapI(17) = 2
                CapI(18) = 2
                CapI(19) = 2
                CapI(20) = 3
                CapI(21) = 3
                CapI(22) = 3
                CapI(23) = 4
                CapI(24) = 4
                CapI(25) = 4
                CapI(26) = 5
                CapI(27) = 8
                CapI(28) = 8
                CapI(29) = 21
                CapI(30) = 23
                CapI(31) = 29
                CapI(32) = 30
                CapI(33) = 31
                CapI(34) = 32
                CapJ(1) = -2
                CapJ(2) = -1
                CapJ(3) = 0
                CapJ(4) = 1
                CapJ(5) = 2
                CapJ(6) = 3
                CapJ(7) = 4
                CapJ(8) = 5
                CapJ(9) = -9
                CapJ(10) = -7
                CapJ(11) = -1
                CapJ(12) = 0
                CapJ(13) = 1
                CapJ(14) = 3
                CapJ(15) = -3
                CapJ(16) = 0
                CapJ(17) = 1
                CapJ(18) = 3
                CapJ(19) = 17
                CapJ(20) = -4
                CapJ(21) = 0
                CapJ(22) = 6
                CapJ(23) = -5
                CapJ(24) = -2
                CapJ(25) = 10
                CapJ(26) = -8
                CapJ(27) = -11
                CapJ(28) = -6
                CapJ(29) = -29
                CapJ(30) = -31
                CapJ(31) = -38
                CapJ(32) = -39
                CapJ(33) = -40
                CapJ(34) = -41
                SmallN(1) = 0.14632971213167
                SmallN(2) = -0.84548187169114
                SmallN(3) = -3.756360367204
                SmallN(4) = 3.3855169168385
                SmallN(5) = -0.95791963387872
                SmallN(6) = 0.15772038513228
                SmallN(7) = -0.016616417199501
                SmallN(8) = 0.00081214629983568
                SmallN(9) = 0.00028319080123804
                SmallN(10) = -0.00060706301565874
                SmallN(11) = -0.018990068218419
                SmallN(12) = -0.032529748770505
                SmallN(13) = -0.021841717175414
                SmallN(14) = -5.283835796993E-05
                SmallN(15) = -0.00047184321073267
                SmallN(16) = -0.00030001780793026
                SmallN(17) = 4.7661393906987E-05
                SmallN(18) = -4.4141845330846E-06
                SmallN(19) = -7.2694996297594E-16
                SmallN(20) = -3.1679644845054E-05
                SmallN(21) = -2.8270797985312E-06
                SmallN(22) = -8.5205128120103E-10
                SmallN(23) = -2.2425281908E-06
                SmallN(24) = -6.5171222895601E-07
                SmallN(25) = -1.4341729937924E-13
                SmallN(26) = -4.0516996860117E-07
                SmallN(27) = -1.2734301741641E-09
                SmallN(28) = -1.7424871230634E-10
                SmallN(29) = -6.8762131295531E-19
                SmallN(30) = 1.4478307828521E-20
                SmallN(31) = 2.6335781662795E-23
                SmallN(32) = -1.1947622640071E-23
                SmallN(33) = 1.8228094581404E-24
                SmallN(34) = -9.3537087292458E-26

            Case RegionTwo

                NumInterpValuesIdeal = 9
                ReDim CapJIdeal(NumInterpValuesIdeal)
                ReDim SmallNIdeal(NumInterpValuesIdeal)
                CapJIdeal(1) = 0
                CapJIdeal(2) = 1
                CapJIdeal(3) = -5
                CapJIdeal(4) = -4
                CapJIdeal(5) = -3
                CapJIdeal(6) = -2
                CapJIdeal(7) = -1
                CapJIdeal(8) = 2
                CapJIdeal(9) = 3
                SmallNIdeal(1) = -9.6927686500217
                SmallNIdeal(2) = 10.086655968018
                SmallNIdeal(3) = -0.005608791128302
                SmallNIdeal(4) = 0.071452738081455
                SmallNIdeal(5) = -0.40710498223928
                SmallNIdeal(6) = 1.4240819171444
                SmallNIdeal(7) = -4.383951131945
                SmallNIdeal(8) = -0.28408632460772
                SmallNIdeal(9) = 0.021268463753307
                ' NumInterpValues is set only after the ideal arrays are filled; the two counts
                ' are independent and each bounds its own arrays.
                NumInterpValues = 43
                ReDim CapI(NumInterpValues)
                ReDim CapJ(NumInterpValues)
                ReDim SmallN(NumInterpValues)
                CapI(1) = 1
                CapI(2) = 1
                CapI(3) = 1
                CapI(4) = 1
                CapI(5) = 1
                CapI(6) = 2
                CapI(7) = 2
                CapI(8) = 2
                CapI(9) = 2
                CapI(10) = 2
                CapI(11) = 3
                CapI(12) = 3
                CapI(13) = 3
                CapI(14) = 3
                CapI(15) = 3
                CapI(16) = 4
                CapI(17) = 4
                CapI(18) = 4
                CapI(19) = 5
                CapI(20) = 6
                CapI(21) = 6
                CapI(22) = 6
                CapI(23) = 7
                CapI(24) = 7
                CapI(25) = 7
                CapI(26) = 8
                CapI(27) = 8
                CapI(28) = 9
                CapI(29) = 10
                CapI(30) = 10
                CapI(31) = 10
                CapI(32) = 16
                CapI(33) = 16
                CapI(34) = 18
                CapI(35) = 20
                CapI(36) = 20
                CapI(37) = 20
                CapI(38) = 21
                CapI(39) = 22
                CapI(40) = 23
                CapI(41) = 24
                CapI(42) = 24
                CapI(43) = 24
                CapJ(1) = 0
                CapJ(2) = 1
                CapJ(3) = 2
                CapJ(4) = 3
                CapJ(5) = 6
                CapJ(6) = 1
                CapJ(7) = 2
                CapJ(8) = 4
                CapJ(9) = 7
                CapJ(10) = 36
                CapJ(11) = 0
                CapJ(12) = 1
                CapJ(13) = 3
                CapJ(14) = 6
                CapJ(15) = 35
                CapJ(16) = 1
                CapJ(17) = 2
                CapJ(18) = 3
                CapJ(19) = 7
                CapJ(20) = 3
                CapJ(21) = 16
                CapJ(22) = 35
                CapJ(23) = 0
                CapJ(24) = 11
                CapJ(25) = 25
                CapJ(26) = 8
                CapJ(27) = 36
                CapJ(28) = 13
                CapJ(29) = 4
                CapJ(30) = 10
                CapJ(31) = 14
                CapJ(32) = 29
                CapJ(33) = 50
                CapJ(34) = 57
                CapJ(35) = 20
                CapJ(36) = 35
                CapJ(37) = 48
                CapJ(38) = 21
                CapJ(39) = 53
                CapJ(40) = 39
                CapJ(41) = 26
                CapJ(42) = 40
                CapJ(43) = 58
                SmallN(1) = -0.0017731742473213
                SmallN(2) = -0.017834862292358
                SmallN(3) = -0.045996013696365
                SmallN(4) = -0.057581259083432
                SmallN(5) = -0.05032527872793
                SmallN(6) = -3.3032641670203E-05
                SmallN(7) = -0.00018948987516315
                SmallN(8) = -0.0039392777243355
                SmallN(9) = -0.043797295650573
                SmallN(10) = -2.6674547914087E-05
                SmallN(11) = 2.0481737692309E-08
                SmallN(12) = 4.3870667284435E-07
                SmallN(13) = -3.227767723857E-05
                SmallN(14) = -0.0015033924542148
                SmallN(15) = -0.040668253562649
                SmallN(16) = -7.8847309559367E-10
                SmallN(17) = 1.2790717852285E-08
                SmallN(18) = 4.8225372718507E-07
                SmallN(19) = 2.2922076337661E-06
                SmallN(20) = -1.6714766451061E-11
                SmallN(21) = -0.0021171472321355
                SmallN(22) = -23.895741934104
                SmallN(23) = -5.905956432427E-18
                SmallN(24) = -1.2621808899101E-06
                SmallN(25) = -0.038946842435739
                SmallN(26) = 1.1256211360459E-11
                SmallN(27) = -8.2311340897998
                SmallN(28) = 1.9809712802088E-08
                SmallN(29) = 1.0406965210174E-19
                SmallN(30) = -1.0234747095929E-13
                SmallN(31) = -1.0018179379511E-09
                SmallN(32) = -8.0882908646985E-11
                SmallN(33) = 0.10693031879409
                SmallN(34) = -0.33662250574171
                SmallN(35) = 8.9185845355421E-25
                SmallN(36) = 3.0629316876232E-13
                SmallN(37) = -4.2002467698208E-06
                SmallN(38) = -5.9056029685639E-26
                SmallN(39) = 3.7826947613457E-06
                SmallN(40) = -1.2768608934681E-15
                SmallN(41) = 7.3087610595061E-29
                SmallN(42) = 5.5414715350778E-17
                SmallN(43) = -9.436970724121E-07

            Case RegionThree

                ' A single 40-term set; the ideal arrays keep whatever an earlier region left in
                ' them.
                NumInterpValues = 40
                ReDim CapI(NumInterpValues)
                ReDim CapJ(NumInterpValues)
                ReDim SmallN(NumInterpValues)
                CapI(1) = 0
                CapI(2) = 0
                CapI(3) = 0
                CapI(4) = 0
                CapI(5) = 0
                CapI(6) = 0
                CapI(7) = 0
                CapI(8) = 0
                CapI(9) = 1
                CapI(10) = 1
                CapI(11) = 1
                CapI(12) = 1
                CapI(13) = 2
                CapI(14) = 2
                CapI(15) = 2
                CapI(16) = 2
                CapI(17) = 2
                CapI(18) = 2
                CapI(19) = 3
                CapI(20) = 3
                CapI(21) = 3
                CapI(22) = 3
                CapI(23) = 3
                CapI(24) = 4
                CapI(25) = 4
                CapI(26) = 4
                CapI(27) = 4
                CapI(28) = 5
                CapI(29) = 5
                CapI(30) = 5
                CapI(31) = 6
                CapI(32) = 6
                CapI(33) = 6
                CapI(34) = 7
                CapI(35) = 8
                CapI(36) = 9
                CapI(37) = 9
                CapI(38) = 10
                CapI(39) = 10
                CapI(40) = 11
                CapJ(1) = 0
                CapJ(2) = 0
                CapJ(3) = 1
                CapJ(4) = 2
                CapJ(5) = 7
                CapJ(6) = 10
                CapJ(7) = 12
                CapJ(8) = 23
                CapJ(9) = 2
                CapJ(10) = 6
                CapJ(11) = 15
                CapJ(12) = 17
                CapJ(13) = 0
                CapJ(14) = 2
                CapJ(15) = 6
                CapJ(16) = 7
                CapJ(17) = 22
                CapJ(18) = 26
                CapJ(19) = 0
                CapJ(20) = 2
                CapJ(21) = 4
                CapJ(22) = 16
                CapJ(23) = 26
                CapJ(24) = 0
                CapJ(25) = 2
                CapJ(26) = 4
                CapJ(27) = 26
                CapJ(28) = 1
                CapJ(29) = 3
                CapJ(30) = 26
                CapJ(31) = 0
                CapJ(32) = 2
                CapJ(33) = 26
                CapJ(34) = 2
                CapJ(35) = 26
                CapJ(36) = 2
                CapJ(37) = 26
                CapJ(38) = 0
                CapJ(39) = 1
                CapJ(40) = 26
                SmallN(1) = 1.0658070028513
                SmallN(2) = -15.732845290239
                SmallN(3) = 20.944396974307
                SmallN(4) = -7.6867707878716
                SmallN(5) = 2.6185947787954
                SmallN(6) = -2.808078114862
                SmallN(7) = 1.2053369696517
                SmallN(8) = -0.0084566812812502
                SmallN(9) = -1.2654315477714
                SmallN(10) = -1.1524407806681
                SmallN(11) = 0.88521043984318
                SmallN(12) = -0.64207765181607
                SmallN(13) = 0.38493460186671
                SmallN(14) = -0.85214708824206
                SmallN(15) = 4.8972281541877
                SmallN(16) = -3.0502617256965
                SmallN(17) = 0.039420538679154
                SmallN(18) = 0.12558408424308
                SmallN(19) = -0.2799932969871
                SmallN(20) = 1.389979956946
                SmallN(21) = -2.018991502357
                SmallN(22) = -0.0082147637173963
                SmallN(23) = -0.47596035734923
                SmallN(24) = 0.0439840744735
                SmallN(25) = -0.44476435428739
                SmallN(26) = 0.90572070719733
                SmallN(27) = 0.70522455087967
                SmallN(28) = 0.10770512626332
                SmallN(29) = -0.32913623258954
                SmallN(30) = -0.50871062041158
                SmallN(31) = -0.022175400873096
                SmallN(32) = 0.094260751665092
                SmallN(33) = 0.16436278447961
                SmallN(34) = -0.013503372241348
                SmallN(35) = -0.014834345352472
                SmallN(36) = 0.00057922953628084
                SmallN(37) = 0.0032308904703711
                SmallN(38) = 0.000080964802996215
                SmallN(39) = -0.00016557679795037
                SmallN(40) = -0.000044923899061815

            Case RegionFour

                ' Only SmallN is resized, to 10 plain coefficients; CapI and CapJ are neither
                ' cleared nor refilled and still hold the previous region's exponents.
                NumInterpValues = 10
                ReDim SmallN(NumInterpValues)
                SmallN(1) = 1167.0521452767
                SmallN(2) = -724213.16703206
                SmallN(3) = -17.073846940092
                SmallN(4) = 12020.82470247
                SmallN(5) = -3232555.0322333#
                SmallN(6) = 14.91510861353
                SmallN(7) = -4823.2657361591
                SmallN(8) = 405113.40542057
                SmallN(9) = -0.23855557567849
                SmallN(10) = 650.17534844798

            Case RegionFive

                ' Same two-set layout as RegionTwo, but smaller: 6 ideal terms and 5 others.
                NumInterpValuesIdeal = 6
                ReDim CapJIdeal(NumInterpValuesIdeal)
                ReDim SmallNIdeal(NumInterpValuesIdeal)
                CapJIdeal(1) = 0
                CapJIdeal(2) = 1
                CapJIdeal(3) = -3
                CapJIdeal(4) = -2
                CapJIdeal(5) = -1
                CapJIdeal(6) = 2
                SmallNIdeal(1) = -13.179983674201
                SmallNIdeal(2) = 6.8540841634434
                SmallNIdeal(3) = -0.024805148933466
                SmallNIdeal(4) = 0.36901534980333
                SmallNIdeal(5) = -3.1161318213925
                SmallNIdeal(6) = -0.32961626538917
                ' After this, NumInterpValues is 5, so a sum over CapI, CapJ and SmallN uses only
                ' these five entries.
                NumInterpValues = 5
                ReDim CapI(NumInterpValues)
                ReDim CapJ(NumInterpValues)
                ReDim SmallN(NumInterpValues)
                CapI(1) = 1
                CapI(2) = 1
                CapI(3) = 1
                CapI(4) = 2
                CapI(5) = 3
                CapJ(1) = 0
                CapJ(2) = 1
                CapJ(3) = 3
                CapJ(4) = 9
                CapJ(5) = 3
                SmallN(1) = -0.00012563183589592
                SmallN(2) = 0.0021774678714571
                SmallN(3) = -0.004594282089991
                SmallN(4) = -3.9724828359569E-06
                SmallN(5) = 1.2919228289784E-07

        End Select

        ' Recorded after the Select so the early exit at the top works on the next call. It is
        ' recorded even when no case matched, which makes a repeat call with that same value a
        ' no-op.
        CurrentInterpValRegion = CurrentRegion

    End Sub

End Module
